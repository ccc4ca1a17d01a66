Option Strict Off
Option Explicit On

Partial Public Class DsACH
    Inherits Global.System.Data.DataSet
    
    Partial Public Class TORSATRA_EFT1464Row
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Dr_15_CrossReferenceNumber() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT1464.Dr_15_CrossReferenceNumberColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Dr_15_CrossReferenceNumber' in table 'TORSATRA_EFT1464' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT1464.Dr_15_CrossReferenceNumberColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Dr_16_Institution_Branch_Transit_ForReturns() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT1464.Dr_16_Institution_Branch_Transit_ForReturnsColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Dr_16_Institution_Branch_Transit_ForReturns' in table 'TORSATRA_EFT14"& _ 
                            "64' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT1464.Dr_16_Institution_Branch_Transit_ForReturnsColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Dr_17_AccountNoForReturns() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT1464.Dr_17_AccountNoForReturnsColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Dr_17_AccountNoForReturns' in table 'TORSATRA_EFT1464' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT1464.Dr_17_AccountNoForReturnsColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Dr_18_OriginatorSundryInformation() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT1464.Dr_18_OriginatorSundryInformationColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Dr_18_OriginatorSundryInformation' in table 'TORSATRA_EFT1464' is DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT1464.Dr_18_OriginatorSundryInformationColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Dr_19_Filler2() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT1464.Dr_19_Filler2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Dr_19_Filler2' in table 'TORSATRA_EFT1464' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT1464.Dr_19_Filler2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Dr_20_SettlementAccountIndicator() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT1464.Dr_20_SettlementAccountIndicatorColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Dr_20_SettlementAccountIndicator' in table 'TORSATRA_EFT1464' is DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT1464.Dr_20_SettlementAccountIndicatorColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Dr_21_InvalidFieldIndicator() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT1464.Dr_21_InvalidFieldIndicatorColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Dr_21_InvalidFieldIndicator' in table 'TORSATRA_EFT1464' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT1464.Dr_21_InvalidFieldIndicatorColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Dr_22_Filler3() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT1464.Dr_22_Filler3Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Dr_22_Filler3' in table 'TORSATRA_EFT1464' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT1464.Dr_22_Filler3Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Tr_2_LogicalRecordCount() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT1464.Tr_2_LogicalRecordCountColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Tr_2_LogicalRecordCount' in table 'TORSATRA_EFT1464' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT1464.Tr_2_LogicalRecordCountColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Tr_3_OriginatorControlNumber() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT1464.Tr_3_OriginatorControlNumberColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Tr_3_OriginatorControlNumber' in table 'TORSATRA_EFT1464' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT1464.Tr_3_OriginatorControlNumberColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Tr_4_TotalValueDebitTransactions() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT1464.Tr_4_TotalValueDebitTransactionsColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Tr_4_TotalValueDebitTransactions' in table 'TORSATRA_EFT1464' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT1464.Tr_4_TotalValueDebitTransactionsColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Tr_5_TotalNumberDebitTransactions() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT1464.Tr_5_TotalNumberDebitTransactionsColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Tr_5_TotalNumberDebitTransactions' in table 'TORSATRA_EFT1464' is DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT1464.Tr_5_TotalNumberDebitTransactionsColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Tr_6_TotalValueCreditTransactions() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT1464.Tr_6_TotalValueCreditTransactionsColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Tr_6_TotalValueCreditTransactions' in table 'TORSATRA_EFT1464' is DB"& _ 
                            "Null.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT1464.Tr_6_TotalValueCreditTransactionsColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Tr_7_TotalNumberCreditTransactions() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT1464.Tr_7_TotalNumberCreditTransactionsColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Tr_7_TotalNumberCreditTransactions' in table 'TORSATRA_EFT1464' is DB"& _ 
                            "Null.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT1464.Tr_7_TotalNumberCreditTransactionsColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Tr_8_Filler() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT1464.Tr_8_FillerColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Tr_8_Filler' in table 'TORSATRA_EFT1464' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT1464.Tr_8_FillerColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsTORSATRA_CONTROL_NONull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT1464.TORSATRA_CONTROL_NOColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetTORSATRA_CONTROL_NONull()
            Me(Me.tableTORSATRA_EFT1464.TORSATRA_CONTROL_NOColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsTORSATRA_CREATED_DATENull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT1464.TORSATRA_CREATED_DATEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetTORSATRA_CREATED_DATENull()
            Me(Me.tableTORSATRA_EFT1464.TORSATRA_CREATED_DATEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsTORSATRA_CREATED_BYNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT1464.TORSATRA_CREATED_BYColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetTORSATRA_CREATED_BYNull()
            Me(Me.tableTORSATRA_EFT1464.TORSATRA_CREATED_BYColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsTORSATRA_TOTAL_LINE_CHARSNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT1464.TORSATRA_TOTAL_LINE_CHARSColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetTORSATRA_TOTAL_LINE_CHARSNull()
            Me(Me.tableTORSATRA_EFT1464.TORSATRA_TOTAL_LINE_CHARSColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsTORSATRA_RECORD_TYPENull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT1464.TORSATRA_RECORD_TYPEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetTORSATRA_RECORD_TYPENull()
            Me(Me.tableTORSATRA_EFT1464.TORSATRA_RECORD_TYPEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsAll_RecordTypeCodeNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT1464.All_RecordTypeCodeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetAll_RecordTypeCodeNull()
            Me(Me.tableTORSATRA_EFT1464.All_RecordTypeCodeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsFhr_2_LogicalRecordCountNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT1464.Fhr_2_LogicalRecordCountColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetFhr_2_LogicalRecordCountNull()
            Me(Me.tableTORSATRA_EFT1464.Fhr_2_LogicalRecordCountColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsFhr_3_OriginatorNumberNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT1464.Fhr_3_OriginatorNumberColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetFhr_3_OriginatorNumberNull()
            Me(Me.tableTORSATRA_EFT1464.Fhr_3_OriginatorNumberColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsFhr_4_FileCreationNumberNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT1464.Fhr_4_FileCreationNumberColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetFhr_4_FileCreationNumberNull()
            Me(Me.tableTORSATRA_EFT1464.Fhr_4_FileCreationNumberColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsFhr_5_FileCreationDateNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT1464.Fhr_5_FileCreationDateColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetFhr_5_FileCreationDateNull()
            Me(Me.tableTORSATRA_EFT1464.Fhr_5_FileCreationDateColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsFhr_6_DestinationDataCenterNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT1464.Fhr_6_DestinationDataCenterColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetFhr_6_DestinationDataCenterNull()
            Me(Me.tableTORSATRA_EFT1464.Fhr_6_DestinationDataCenterColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsFhr_7_FillerNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT1464.Fhr_7_FillerColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetFhr_7_FillerNull()
            Me(Me.tableTORSATRA_EFT1464.Fhr_7_FillerColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsFhr_8_CurrencyIdentifierNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT1464.Fhr_8_CurrencyIdentifierColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetFhr_8_CurrencyIdentifierNull()
            Me(Me.tableTORSATRA_EFT1464.Fhr_8_CurrencyIdentifierColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsFhr_9_Filler2Null() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT1464.Fhr_9_Filler2Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetFhr_9_Filler2Null()
            Me(Me.tableTORSATRA_EFT1464.Fhr_9_Filler2Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsFhr_10_VersionNumberNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT1464.Fhr_10_VersionNumberColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetFhr_10_VersionNumberNull()
            Me(Me.tableTORSATRA_EFT1464.Fhr_10_VersionNumberColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsFhr_11_SettlementAccountSeriesFillerNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT1464.Fhr_11_SettlementAccountSeriesFillerColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetFhr_11_SettlementAccountSeriesFillerNull()
            Me(Me.tableTORSATRA_EFT1464.Fhr_11_SettlementAccountSeriesFillerColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsDr_02_RecordCountNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT1464.Dr_02_RecordCountColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetDr_02_RecordCountNull()
            Me(Me.tableTORSATRA_EFT1464.Dr_02_RecordCountColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsDr_03_OriginatorControlDataNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT1464.Dr_03_OriginatorControlDataColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetDr_03_OriginatorControlDataNull()
            Me(Me.tableTORSATRA_EFT1464.Dr_03_OriginatorControlDataColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsDr_04_TransactionTypeNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT1464.Dr_04_TransactionTypeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetDr_04_TransactionTypeNull()
            Me(Me.tableTORSATRA_EFT1464.Dr_04_TransactionTypeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsDr_05_AmountNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT1464.Dr_05_AmountColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetDr_05_AmountNull()
            Me(Me.tableTORSATRA_EFT1464.Dr_05_AmountColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsDr_06_DateFundsToBeAvailabeNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT1464.Dr_06_DateFundsToBeAvailabeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetDr_06_DateFundsToBeAvailabeNull()
            Me(Me.tableTORSATRA_EFT1464.Dr_06_DateFundsToBeAvailabeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsDr_07_SettlementInstitution_Branch_TransitNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_EFT1464.Dr_07_SettlementInstitution_Branch_TransitColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetDr_07_SettlementInstitution_Branch_TransitNull()
            Me(Me.tableTORSATRA_EFT1464.Dr_07_SettlementInstitution_Branch_TransitColumn) = Global.System.Convert.DBNull
        End Sub
        
    End Class
    
End Class
