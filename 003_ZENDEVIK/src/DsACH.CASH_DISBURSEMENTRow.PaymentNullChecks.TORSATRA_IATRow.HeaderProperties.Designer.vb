Option Strict Off
Option Explicit On

Partial Public Class DsACH
    Inherits Global.System.Data.DataSet
    
    Partial Public Class CASH_DISBURSEMENTRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsPAYEE_REF_CODENull() As Boolean
            Return Me.IsNull(Me.tableCASH_DISBURSEMENT.PAYEE_REF_CODEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetPAYEE_REF_CODENull()
            Me(Me.tableCASH_DISBURSEMENT.PAYEE_REF_CODEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsPAYMENT_FILENAMENull() As Boolean
            Return Me.IsNull(Me.tableCASH_DISBURSEMENT.PAYMENT_FILENAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetPAYMENT_FILENAMENull()
            Me(Me.tableCASH_DISBURSEMENT.PAYMENT_FILENAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsVEND_PRIORITYNull() As Boolean
            Return Me.IsNull(Me.tableCASH_DISBURSEMENT.VEND_PRIORITYColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetVEND_PRIORITYNull()
            Me(Me.tableCASH_DISBURSEMENT.VEND_PRIORITYColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsPAYMENT_METHODNull() As Boolean
            Return Me.IsNull(Me.tableCASH_DISBURSEMENT.PAYMENT_METHODColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetPAYMENT_METHODNull()
            Me(Me.tableCASH_DISBURSEMENT.PAYMENT_METHODColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsVendorStandardEntryClassCodeNull() As Boolean
            Return Me.IsNull(Me.tableCASH_DISBURSEMENT.VendorStandardEntryClassCodeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetVendorStandardEntryClassCodeNull()
            Me(Me.tableCASH_DISBURSEMENT.VendorStandardEntryClassCodeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsMissingBankInfoNull() As Boolean
            Return Me.IsNull(Me.tableCASH_DISBURSEMENT.MissingBankInfoColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetMissingBankInfoNull()
            Me(Me.tableCASH_DISBURSEMENT.MissingBankInfoColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsWasAlreadyInACHFileNull() As Boolean
            Return Me.IsNull(Me.tableCASH_DISBURSEMENT.WasAlreadyInACHFileColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetWasAlreadyInACHFileNull()
            Me(Me.tableCASH_DISBURSEMENT.WasAlreadyInACHFileColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsIncludedInACHFileNull() As Boolean
            Return Me.IsNull(Me.tableCASH_DISBURSEMENT.IncludedInACHFileColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetIncludedInACHFileNull()
            Me(Me.tableCASH_DISBURSEMENT.IncludedInACHFileColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsFlagNull() As Boolean
            Return Me.IsNull(Me.tableCASH_DISBURSEMENT.FlagColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetFlagNull()
            Me(Me.tableCASH_DISBURSEMENT.FlagColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class TORSATRA_IATRow
        Inherits Global.System.Data.DataRow
        
        Private tableTORSATRA_IAT As TORSATRA_IATDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableTORSATRA_IAT = CType(Me.Table,TORSATRA_IATDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TORSATRA_ROWID() As Integer
            Get
                Return CType(Me(Me.tableTORSATRA_IAT.TORSATRA_ROWIDColumn),Integer)
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.TORSATRA_ROWIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TORSATRA_BANK_ACCOUNT_ID() As String
            Get
                Return CType(Me(Me.tableTORSATRA_IAT.TORSATRA_BANK_ACCOUNT_IDColumn),String)
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.TORSATRA_BANK_ACCOUNT_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TORSATRA_CONTROL_NO() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.TORSATRA_CONTROL_NOColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TORSATRA_CONTROL_NO' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.TORSATRA_CONTROL_NOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TORSATRA_CREATED_DATE() As Date
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.TORSATRA_CREATED_DATEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TORSATRA_CREATED_DATE' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.TORSATRA_CREATED_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TORSATRA_CREATED_BY() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.TORSATRA_CREATED_BYColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TORSATRA_CREATED_BY' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.TORSATRA_CREATED_BYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TORSATRA_TOTAL_LINE_CHARS() As Short
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.TORSATRA_TOTAL_LINE_CHARSColumn),Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TORSATRA_TOTAL_LINE_CHARS' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.TORSATRA_TOTAL_LINE_CHARSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TORSATRA_RECORD_TYPE() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.TORSATRA_RECORD_TYPEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TORSATRA_RECORD_TYPE' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.TORSATRA_RECORD_TYPEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property All_RecordTypeCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.All_RecordTypeCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'All_RecordTypeCode' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.All_RecordTypeCodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fhr_PriorityCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Fhr_PriorityCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fhr_PriorityCode' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Fhr_PriorityCodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fhr_ImmediateDestination() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Fhr_ImmediateDestinationColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fhr_ImmediateDestination' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Fhr_ImmediateDestinationColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fhr_ImmediateOrigin() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Fhr_ImmediateOriginColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fhr_ImmediateOrigin' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Fhr_ImmediateOriginColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fhr_FileCreationDate() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Fhr_FileCreationDateColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fhr_FileCreationDate' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Fhr_FileCreationDateColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fhr_FileCreationTime() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Fhr_FileCreationTimeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fhr_FileCreationTime' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Fhr_FileCreationTimeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fhr_FileIDModifier() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Fhr_FileIDModifierColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fhr_FileIDModifier' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Fhr_FileIDModifierColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fhr_RecordSize() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Fhr_RecordSizeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fhr_RecordSize' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Fhr_RecordSizeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fhr_BlockingFactor() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Fhr_BlockingFactorColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fhr_BlockingFactor' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Fhr_BlockingFactorColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fhr_FormatCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Fhr_FormatCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fhr_FormatCode' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Fhr_FormatCodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fhr_ImmediateDestinationName() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Fhr_ImmediateDestinationNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fhr_ImmediateDestinationName' in table 'TORSATRA_IAT' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Fhr_ImmediateDestinationNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fhr_ImmediateOriginName() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Fhr_ImmediateOriginNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fhr_ImmediateOriginName' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Fhr_ImmediateOriginNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fhr_ReferenceCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Fhr_ReferenceCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fhr_ReferenceCode' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Fhr_ReferenceCodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Bhr_ServiceClassCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Bhr_ServiceClassCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bhr_ServiceClassCode' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Bhr_ServiceClassCodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Bhr_IatIndicator() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Bhr_IatIndicatorColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bhr_IatIndicator' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Bhr_IatIndicatorColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Bhr_ForeignExchangeIndicator() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Bhr_ForeignExchangeIndicatorColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bhr_ForeignExchangeIndicator' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Bhr_ForeignExchangeIndicatorColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Bhr_ForeignExchangeReferenceIndicator() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Bhr_ForeignExchangeReferenceIndicatorColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bhr_ForeignExchangeReferenceIndicator' in table 'TORSATRA_IAT' is"& _ 
                            " DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Bhr_ForeignExchangeReferenceIndicatorColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Bhr_ForeignExchangeReference() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Bhr_ForeignExchangeReferenceColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bhr_ForeignExchangeReference' in table 'TORSATRA_IAT' is DBNull."& _ 
                            "", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Bhr_ForeignExchangeReferenceColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Bhr_IsoDestinationCountryCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Bhr_IsoDestinationCountryCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bhr_IsoDestinationCountryCode' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Bhr_IsoDestinationCountryCodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Bhr_OriginatorIdentification() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Bhr_OriginatorIdentificationColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bhr_OriginatorIdentification' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Bhr_OriginatorIdentificationColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
