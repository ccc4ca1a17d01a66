Option Strict Off
Option Explicit On

Partial Public Class DsACH
    Inherits Global.System.Data.DataSet
    
    Partial Public Class TORSATRA_IATRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Bhr_StandardEntryClassCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Bhr_StandardEntryClassCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bhr_StandardEntryClassCode' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Bhr_StandardEntryClassCodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Bhr_CompanyEntryDescription() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Bhr_CompanyEntryDescriptionColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bhr_CompanyEntryDescription' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Bhr_CompanyEntryDescriptionColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Bhr_IsoOriginatingCurrencyCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Bhr_IsoOriginatingCurrencyCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bhr_IsoOriginatingCurrencyCode' in table 'TORSATRA_IAT' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Bhr_IsoOriginatingCurrencyCodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Bhr_IsoDestinationCurrencyCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Bhr_IsoDestinationCurrencyCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bhr_IsoDestinationCurrencyCode' in table 'TORSATRA_IAT' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Bhr_IsoDestinationCurrencyCodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Bhr_EffectiveEntryDate() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Bhr_EffectiveEntryDateColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bhr_EffectiveEntryDate' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Bhr_EffectiveEntryDateColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Bhr_SettlementDate() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Bhr_SettlementDateColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bhr_SettlementDate' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Bhr_SettlementDateColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Bhr_OriginatorStatusCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Bhr_OriginatorStatusCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bhr_OriginatorStatusCode' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Bhr_OriginatorStatusCodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Bhr_OriginatingDFIIdentification() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Bhr_OriginatingDFIIdentificationColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bhr_OriginatingDFIIdentification' in table 'TORSATRA_IAT' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Bhr_OriginatingDFIIdentificationColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Bhr_BatchNumber() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Bhr_BatchNumberColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bhr_BatchNumber' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Bhr_BatchNumberColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Edr_TransactionCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Edr_TransactionCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Edr_TransactionCode' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Edr_TransactionCodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Edr_ReceivingDFIIdentification() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Edr_ReceivingDFIIdentificationColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Edr_ReceivingDFIIdentification' in table 'TORSATRA_IAT' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Edr_ReceivingDFIIdentificationColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Edr_CheckDigit() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Edr_CheckDigitColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Edr_CheckDigit' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Edr_CheckDigitColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Edr_NumberofAddendaRecords() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Edr_NumberofAddendaRecordsColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Edr_NumberofAddendaRecords' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Edr_NumberofAddendaRecordsColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Edr_Reserved() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Edr_ReservedColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Edr_Reserved' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Edr_ReservedColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Edr_Amount() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Edr_AmountColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Edr_Amount' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Edr_AmountColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Edr_DFIAccountNumber() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Edr_DFIAccountNumberColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Edr_DFIAccountNumber' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Edr_DFIAccountNumberColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Edr_Reserved2() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Edr_Reserved2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Edr_Reserved2' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Edr_Reserved2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Edr_GatewayOperatorOFACScreeningIndicator() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Edr_GatewayOperatorOFACScreeningIndicatorColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Edr_GatewayOperatorOFACScreeningIndicator' in table 'TORSATRA_IAT' "& _ 
                            "is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Edr_GatewayOperatorOFACScreeningIndicatorColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Edr_SecondaryOFACScreeningIndicator() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Edr_SecondaryOFACScreeningIndicatorColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Edr_SecondaryOFACScreeningIndicator' in table 'TORSATRA_IAT' is DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Edr_SecondaryOFACScreeningIndicatorColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Edr_AddendaRecordIndicator() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Edr_AddendaRecordIndicatorColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Edr_AddendaRecordIndicator' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Edr_AddendaRecordIndicatorColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Edr_TraceNumber() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Edr_TraceNumberColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Edr_TraceNumber' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Edr_TraceNumberColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Bcr_ServiceClassCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Bcr_ServiceClassCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bcr_ServiceClassCode' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Bcr_ServiceClassCodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Bcr_EntryAddendaCount() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Bcr_EntryAddendaCountColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bcr_EntryAddendaCount' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Bcr_EntryAddendaCountColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Bcr_EntryHash() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Bcr_EntryHashColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bcr_EntryHash' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Bcr_EntryHashColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Bcr_TotalDebitEntryDollarAmount() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Bcr_TotalDebitEntryDollarAmountColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bcr_TotalDebitEntryDollarAmount' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Bcr_TotalDebitEntryDollarAmountColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Bcr_TotalDCreditEntryDollarAmount() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Bcr_TotalDCreditEntryDollarAmountColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bcr_TotalDCreditEntryDollarAmount' in table 'TORSATRA_IAT' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Bcr_TotalDCreditEntryDollarAmountColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Bcr_CompanyIdentification() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Bcr_CompanyIdentificationColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bcr_CompanyIdentification' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Bcr_CompanyIdentificationColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Bcr_MessageAuthenticationCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Bcr_MessageAuthenticationCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bcr_MessageAuthenticationCode' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Bcr_MessageAuthenticationCodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Bcr_Reserved() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Bcr_ReservedColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bcr_Reserved' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Bcr_ReservedColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Bcr_OriginatingDFIIdentification() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Bcr_OriginatingDFIIdentificationColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bcr_OriginatingDFIIdentification' in table 'TORSATRA_IAT' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Bcr_OriginatingDFIIdentificationColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Bcr_BatchNumber() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Bcr_BatchNumberColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bcr_BatchNumber' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Bcr_BatchNumberColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fcr_BatchCount() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Fcr_BatchCountColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fcr_BatchCount' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Fcr_BatchCountColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fcr_BlockCount() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Fcr_BlockCountColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fcr_BlockCount' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Fcr_BlockCountColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fcr_EntryAddendaCount() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Fcr_EntryAddendaCountColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fcr_EntryAddendaCount' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Fcr_EntryAddendaCountColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fcr_EntryHash() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Fcr_EntryHashColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fcr_EntryHash' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Fcr_EntryHashColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
