Option Strict Off
Option Explicit On

Partial Public Class DsACH
    Inherits Global.System.Data.DataSet
    
    Partial Public Class TORSATRA_EFT80Row
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Bhr_TransactionCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT80.Bhr_TransactionCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bhr_TransactionCode' in table 'TORSATRA_EFT80' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT80.Bhr_TransactionCodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Bhr_SundryInformation() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT80.Bhr_SundryInformationColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bhr_SundryInformation' in table 'TORSATRA_EFT80' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT80.Bhr_SundryInformationColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Bhr_ValueDate() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT80.Bhr_ValueDateColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bhr_ValueDate' in table 'TORSATRA_EFT80' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT80.Bhr_ValueDateColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Bhr_Filler2() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT80.Bhr_Filler2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bhr_Filler2' in table 'TORSATRA_EFT80' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT80.Bhr_Filler2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Edr_CreditDebitIdentifier() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT80.Edr_CreditDebitIdentifierColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Edr_CreditDebitIdentifier' in table 'TORSATRA_EFT80' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT80.Edr_CreditDebitIdentifierColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Edr_Filler1() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT80.Edr_Filler1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Edr_Filler1' in table 'TORSATRA_EFT80' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT80.Edr_Filler1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Edr_InstitutionId() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT80.Edr_InstitutionIdColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Edr_InstitutionId' in table 'TORSATRA_EFT80' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT80.Edr_InstitutionIdColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Edr_BranchTransitNumber() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT80.Edr_BranchTransitNumberColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Edr_BranchTransitNumber' in table 'TORSATRA_EFT80' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT80.Edr_BranchTransitNumberColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Edr_PayeeAccountNumber() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT80.Edr_PayeeAccountNumberColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Edr_PayeeAccountNumber' in table 'TORSATRA_EFT80' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT80.Edr_PayeeAccountNumberColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Edr_Filler2() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT80.Edr_Filler2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Edr_Filler2' in table 'TORSATRA_EFT80' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT80.Edr_Filler2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Edr_Amount() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT80.Edr_AmountColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Edr_Amount' in table 'TORSATRA_EFT80' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT80.Edr_AmountColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Edr_CrossReferenceNumber() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT80.Edr_CrossReferenceNumberColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Edr_CrossReferenceNumber' in table 'TORSATRA_EFT80' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT80.Edr_CrossReferenceNumberColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Edr_PayeeName() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT80.Edr_PayeeNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Edr_PayeeName' in table 'TORSATRA_EFT80' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT80.Edr_PayeeNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Edr_Filler3() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT80.Edr_Filler3Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Edr_Filler3' in table 'TORSATRA_EFT80' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT80.Edr_Filler3Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Bcr_TransactionCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT80.Bcr_TransactionCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bcr_TransactionCode' in table 'TORSATRA_EFT80' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT80.Bcr_TransactionCodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Bcr_BatchEntryCount() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT80.Bcr_BatchEntryCountColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bcr_BatchEntryCount' in table 'TORSATRA_EFT80' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT80.Bcr_BatchEntryCountColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Bcr_Reserved() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT80.Bcr_ReservedColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bcr_Reserved' in table 'TORSATRA_EFT80' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT80.Bcr_ReservedColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Bcr_Filler1() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT80.Bcr_Filler1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bcr_Filler1' in table 'TORSATRA_EFT80' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT80.Bcr_Filler1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Bcr_EntryDollarAmount() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT80.Bcr_EntryDollarAmountColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bcr_EntryDollarAmount' in table 'TORSATRA_EFT80' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT80.Bcr_EntryDollarAmountColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Bcr_Filler2() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT80.Bcr_Filler2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bcr_Filler2' in table 'TORSATRA_EFT80' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT80.Bcr_Filler2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fcr_BatchCount() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT80.Fcr_BatchCountColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fcr_BatchCount' in table 'TORSATRA_EFT80' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT80.Fcr_BatchCountColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fcr_DetailCount() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT80.Fcr_DetailCountColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fcr_DetailCount' in table 'TORSATRA_EFT80' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT80.Fcr_DetailCountColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fcr_Filler1() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT80.Fcr_Filler1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fcr_Filler1' in table 'TORSATRA_EFT80' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT80.Fcr_Filler1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsTORSATRA_CONTROL_NONull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT80.TORSATRA_CONTROL_NOColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetTORSATRA_CONTROL_NONull()
            Me(Me.tableTORSATRA_EFT80.TORSATRA_CONTROL_NOColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsTORSATRA_CREATED_DATENull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT80.TORSATRA_CREATED_DATEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetTORSATRA_CREATED_DATENull()
            Me(Me.tableTORSATRA_EFT80.TORSATRA_CREATED_DATEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsTORSATRA_CREATED_BYNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT80.TORSATRA_CREATED_BYColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetTORSATRA_CREATED_BYNull()
            Me(Me.tableTORSATRA_EFT80.TORSATRA_CREATED_BYColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsTORSATRA_TOTAL_LINE_CHARSNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT80.TORSATRA_TOTAL_LINE_CHARSColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetTORSATRA_TOTAL_LINE_CHARSNull()
            Me(Me.tableTORSATRA_EFT80.TORSATRA_TOTAL_LINE_CHARSColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsTORSATRA_RECORD_TYPENull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT80.TORSATRA_RECORD_TYPEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetTORSATRA_RECORD_TYPENull()
            Me(Me.tableTORSATRA_EFT80.TORSATRA_RECORD_TYPEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsAll_RecordTypeCodeNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT80.All_RecordTypeCodeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetAll_RecordTypeCodeNull()
            Me(Me.tableTORSATRA_EFT80.All_RecordTypeCodeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsFhr_Filler1Null() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT80.Fhr_Filler1Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetFhr_Filler1Null()
            Me(Me.tableTORSATRA_EFT80.Fhr_Filler1Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsFhr_DestinationDataCenterNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT80.Fhr_DestinationDataCenterColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetFhr_DestinationDataCenterNull()
            Me(Me.tableTORSATRA_EFT80.Fhr_DestinationDataCenterColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsFhr_Filler2Null() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT80.Fhr_Filler2Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetFhr_Filler2Null()
            Me(Me.tableTORSATRA_EFT80.Fhr_Filler2Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsFhr_OriginatorNumberNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT80.Fhr_OriginatorNumberColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetFhr_OriginatorNumberNull()
            Me(Me.tableTORSATRA_EFT80.Fhr_OriginatorNumberColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsFhr_FileCreationDateNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT80.Fhr_FileCreationDateColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetFhr_FileCreationDateNull()
            Me(Me.tableTORSATRA_EFT80.Fhr_FileCreationDateColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsFhr_FileCreationNumberNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT80.Fhr_FileCreationNumberColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetFhr_FileCreationNumberNull()
            Me(Me.tableTORSATRA_EFT80.Fhr_FileCreationNumberColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsFhr_Filler3Null() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT80.Fhr_Filler3Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetFhr_Filler3Null()
            Me(Me.tableTORSATRA_EFT80.Fhr_Filler3Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsFhr_InstitutionNumberNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT80.Fhr_InstitutionNumberColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetFhr_InstitutionNumberNull()
            Me(Me.tableTORSATRA_EFT80.Fhr_InstitutionNumberColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsFhr_BranchTransitNumberNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT80.Fhr_BranchTransitNumberColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetFhr_BranchTransitNumberNull()
            Me(Me.tableTORSATRA_EFT80.Fhr_BranchTransitNumberColumn) = Global.System.Convert.DBNull
        End Sub
        
    End Class
    
End Class
