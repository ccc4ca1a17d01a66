Partial Public Class DsACH
    Inherits Global.System.Data.DataSet
    
    Partial Public Class TORSATRA_WIRE_TRANSFER_MT103Row
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetBlock_4_Tag_59Null()
            Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_4_Tag_59Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsBlock_4_Tag_70Null() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_4_Tag_70Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetBlock_4_Tag_70Null()
            Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_4_Tag_70Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsBlock_4_Tag_71ANull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_4_Tag_71AColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetBlock_4_Tag_71ANull()
            Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_4_Tag_71AColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsBlock_4_EndNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_4_EndColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetBlock_4_EndNull()
            Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_4_EndColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class TORSATRA_EFT1464Row
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableTORSATRA_EFT1464 = CType(Me.Table,TORSATRA_EFT1464DataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TORSATRA_ROWID() As Integer
            Get
                Return CType(Me(Me.tableTORSATRA_EFT1464.TORSATRA_ROWIDColumn),Integer)
            End Get
            Set
                Me(Me.tableTORSATRA_EFT1464.TORSATRA_ROWIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TORSATRA_BANK_ACCOUNT_ID() As String
            Get
                Return CType(Me(Me.tableTORSATRA_EFT1464.TORSATRA_BANK_ACCOUNT_IDColumn),String)
            End Get
            Set
                Me(Me.tableTORSATRA_EFT1464.TORSATRA_BANK_ACCOUNT_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TORSATRA_CONTROL_NO() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT1464.TORSATRA_CONTROL_NOColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TORSATRA_CONTROL_NO' in table 'TORSATRA_EFT1464' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT1464.TORSATRA_CONTROL_NOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TORSATRA_CREATED_DATE() As Date
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT1464.TORSATRA_CREATED_DATEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TORSATRA_CREATED_DATE' in table 'TORSATRA_EFT1464' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT1464.TORSATRA_CREATED_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TORSATRA_CREATED_BY() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT1464.TORSATRA_CREATED_BYColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TORSATRA_CREATED_BY' in table 'TORSATRA_EFT1464' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT1464.TORSATRA_CREATED_BYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TORSATRA_TOTAL_LINE_CHARS() As Short
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT1464.TORSATRA_TOTAL_LINE_CHARSColumn),Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TORSATRA_TOTAL_LINE_CHARS' in table 'TORSATRA_EFT1464' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT1464.TORSATRA_TOTAL_LINE_CHARSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TORSATRA_RECORD_TYPE() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT1464.TORSATRA_RECORD_TYPEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TORSATRA_RECORD_TYPE' in table 'TORSATRA_EFT1464' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT1464.TORSATRA_RECORD_TYPEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property All_RecordTypeCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT1464.All_RecordTypeCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'All_RecordTypeCode' in table 'TORSATRA_EFT1464' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT1464.All_RecordTypeCodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fhr_2_LogicalRecordCount() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT1464.Fhr_2_LogicalRecordCountColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fhr_2_LogicalRecordCount' in table 'TORSATRA_EFT1464' is DBNull.",  _
                            e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT1464.Fhr_2_LogicalRecordCountColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fhr_3_OriginatorNumber() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT1464.Fhr_3_OriginatorNumberColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fhr_3_OriginatorNumber' in table 'TORSATRA_EFT1464' is DBNull.",  _
                            e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT1464.Fhr_3_OriginatorNumberColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fhr_4_FileCreationNumber() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT1464.Fhr_4_FileCreationNumberColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fhr_4_FileCreationNumber' in table 'TORSATRA_EFT1464' is DBNull.",  _
                            e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT1464.Fhr_4_FileCreationNumberColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fhr_5_FileCreationDate() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT1464.Fhr_5_FileCreationDateColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fhr_5_FileCreationDate' in table 'TORSATRA_EFT1464' is DBNull.",  _
                            e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT1464.Fhr_5_FileCreationDateColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fhr_6_DestinationDataCenter() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT1464.Fhr_6_DestinationDataCenterColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fhr_6_DestinationDataCenter' in table 'TORSATRA_EFT1464' is DBNull.",  _
                            e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT1464.Fhr_6_DestinationDataCenterColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fhr_7_Filler() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT1464.Fhr_7_FillerColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fhr_7_Filler' in table 'TORSATRA_EFT1464' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT1464.Fhr_7_FillerColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fhr_8_CurrencyIdentifier() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT1464.Fhr_8_CurrencyIdentifierColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fhr_8_CurrencyIdentifier' in table 'TORSATRA_EFT1464' is DBNull.",  _
                            e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT1464.Fhr_8_CurrencyIdentifierColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fhr_9_Filler2() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT1464.Fhr_9_Filler2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fhr_9_Filler2' in table 'TORSATRA_EFT1464' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT1464.Fhr_9_Filler2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fhr_10_VersionNumber() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT1464.Fhr_10_VersionNumberColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fhr_10_VersionNumber' in table 'TORSATRA_EFT1464' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT1464.Fhr_10_VersionNumberColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fhr_11_SettlementAccountSeriesFiller() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT1464.Fhr_11_SettlementAccountSeriesFillerColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fhr_11_SettlementAccountSeriesFiller' in table 'TORSATRA_EFT1464' "& _ 
                            "is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT1464.Fhr_11_SettlementAccountSeriesFillerColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Dr_02_RecordCount() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT1464.Dr_02_RecordCountColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Dr_02_RecordCount' in table 'TORSATRA_EFT1464' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT1464.Dr_02_RecordCountColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Dr_03_OriginatorControlData() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT1464.Dr_03_OriginatorControlDataColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Dr_03_OriginatorControlData' in table 'TORSATRA_EFT1464' is DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT1464.Dr_03_OriginatorControlDataColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Dr_04_TransactionType() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT1464.Dr_04_TransactionTypeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Dr_04_TransactionType' in table 'TORSATRA_EFT1464' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT1464.Dr_04_TransactionTypeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Dr_05_Amount() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT1464.Dr_05_AmountColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Dr_05_Amount' in table 'TORSATRA_EFT1464' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT1464.Dr_05_AmountColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Dr_06_DateFundsToBeAvailabe() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT1464.Dr_06_DateFundsToBeAvailabeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Dr_06_DateFundsToBeAvailabe' in table 'TORSATRA_EFT1464' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT1464.Dr_06_DateFundsToBeAvailabeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Dr_07_SettlementInstitution_Branch_Transit() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT1464.Dr_07_SettlementInstitution_Branch_TransitColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Dr_07_SettlementInstitution_Branch_Transit' in table 'TORSATRA_EFT1"& _ 
                            "464' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT1464.Dr_07_SettlementInstitution_Branch_TransitColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Dr_08_PayeeAccountNo() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT1464.Dr_08_PayeeAccountNoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Dr_08_PayeeAccountNo' in table 'TORSATRA_EFT1464' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT1464.Dr_08_PayeeAccountNoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Dr_09_Filler1() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT1464.Dr_09_Filler1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Dr_09_Filler1' in table 'TORSATRA_EFT1464' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT1464.Dr_09_Filler1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Dr_10_StoredTransactionType() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT1464.Dr_10_StoredTransactionTypeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Dr_10_StoredTransactionType' in table 'TORSATRA_EFT1464' is DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT1464.Dr_10_StoredTransactionTypeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Dr_11_OriginatorsShortName() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT1464.Dr_11_OriginatorsShortNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Dr_11_OriginatorsShortName' in table 'TORSATRA_EFT1464' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT1464.Dr_11_OriginatorsShortNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Dr_12_PayeeName() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT1464.Dr_12_PayeeNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Dr_12_PayeeName' in table 'TORSATRA_EFT1464' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT1464.Dr_12_PayeeNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Dr_13_OriginatorsLongName() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT1464.Dr_13_OriginatorsLongNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Dr_13_OriginatorsLongName' in table 'TORSATRA_EFT1464' is DBNull.",  _
                            e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT1464.Dr_13_OriginatorsLongNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Dr_14_OriginatorNumber() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT1464.Dr_14_OriginatorNumberColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Dr_14_OriginatorNumber' in table 'TORSATRA_EFT1464' is DBNull.",  _
                            e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT1464.Dr_14_OriginatorNumberColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
