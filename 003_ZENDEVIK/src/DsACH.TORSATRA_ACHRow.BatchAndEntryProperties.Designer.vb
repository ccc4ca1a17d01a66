Option Strict Off
Option Explicit On

Partial Public Class DsACH
    Inherits Global.System.Data.DataSet
    
    Partial Public Class TORSATRA_ACHRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fhr_FileIDModifier() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_ACH.Fhr_FileIDModifierColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fhr_FileIDModifier' in table 'TORSATRA_ACH' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_ACH.Fhr_FileIDModifierColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fhr_RecordSize() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_ACH.Fhr_RecordSizeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fhr_RecordSize' in table 'TORSATRA_ACH' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_ACH.Fhr_RecordSizeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fhr_BlockingFactor() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_ACH.Fhr_BlockingFactorColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fhr_BlockingFactor' in table 'TORSATRA_ACH' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_ACH.Fhr_BlockingFactorColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fhr_FormatCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_ACH.Fhr_FormatCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fhr_FormatCode' in table 'TORSATRA_ACH' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_ACH.Fhr_FormatCodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fhr_ImmediateDestinationName() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_ACH.Fhr_ImmediateDestinationNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fhr_ImmediateDestinationName' in table 'TORSATRA_ACH' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_ACH.Fhr_ImmediateDestinationNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fhr_ImmediateOriginName() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_ACH.Fhr_ImmediateOriginNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fhr_ImmediateOriginName' in table 'TORSATRA_ACH' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_ACH.Fhr_ImmediateOriginNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fhr_ReferenceCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_ACH.Fhr_ReferenceCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fhr_ReferenceCode' in table 'TORSATRA_ACH' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_ACH.Fhr_ReferenceCodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Bhr_ServiceClassCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_ACH.Bhr_ServiceClassCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bhr_ServiceClassCode' in table 'TORSATRA_ACH' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_ACH.Bhr_ServiceClassCodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Bhr_CompanyName() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_ACH.Bhr_CompanyNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bhr_CompanyName' in table 'TORSATRA_ACH' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_ACH.Bhr_CompanyNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Bhr_CompanyDiscretionaryData() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_ACH.Bhr_CompanyDiscretionaryDataColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bhr_CompanyDiscretionaryData' in table 'TORSATRA_ACH' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_ACH.Bhr_CompanyDiscretionaryDataColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Bhr_CompanyIdentification() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_ACH.Bhr_CompanyIdentificationColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bhr_CompanyIdentification' in table 'TORSATRA_ACH' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_ACH.Bhr_CompanyIdentificationColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Bhr_StandardEntryClassCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_ACH.Bhr_StandardEntryClassCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bhr_StandardEntryClassCode' in table 'TORSATRA_ACH' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_ACH.Bhr_StandardEntryClassCodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Bhr_CompanyEntryDescription() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_ACH.Bhr_CompanyEntryDescriptionColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bhr_CompanyEntryDescription' in table 'TORSATRA_ACH' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_ACH.Bhr_CompanyEntryDescriptionColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Bhr_CompanyDescriptiveDate() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_ACH.Bhr_CompanyDescriptiveDateColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bhr_CompanyDescriptiveDate' in table 'TORSATRA_ACH' is DBNull."& _ 
                            "", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_ACH.Bhr_CompanyDescriptiveDateColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Bhr_EffectiveEntryDate() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_ACH.Bhr_EffectiveEntryDateColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bhr_EffectiveEntryDate' in table 'TORSATRA_ACH' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_ACH.Bhr_EffectiveEntryDateColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Bhr_SettlementDate() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_ACH.Bhr_SettlementDateColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bhr_SettlementDate' in table 'TORSATRA_ACH' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_ACH.Bhr_SettlementDateColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Bhr_OriginatorStatusCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_ACH.Bhr_OriginatorStatusCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bhr_OriginatorStatusCode' in table 'TORSATRA_ACH' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_ACH.Bhr_OriginatorStatusCodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Bhr_OriginatingDFIIdentification() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_ACH.Bhr_OriginatingDFIIdentificationColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bhr_OriginatingDFIIdentification' in table 'TORSATRA_ACH' is DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_ACH.Bhr_OriginatingDFIIdentificationColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Bhr_BatchNumber() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_ACH.Bhr_BatchNumberColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bhr_BatchNumber' in table 'TORSATRA_ACH' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_ACH.Bhr_BatchNumberColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Edr_TransactionCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_ACH.Edr_TransactionCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Edr_TransactionCode' in table 'TORSATRA_ACH' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_ACH.Edr_TransactionCodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Edr_ReceivingDFIIdentification() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_ACH.Edr_ReceivingDFIIdentificationColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Edr_ReceivingDFIIdentification' in table 'TORSATRA_ACH' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_ACH.Edr_ReceivingDFIIdentificationColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Edr_CheckDigit() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_ACH.Edr_CheckDigitColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Edr_CheckDigit' in table 'TORSATRA_ACH' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_ACH.Edr_CheckDigitColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Edr_DFIAccountNumber() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_ACH.Edr_DFIAccountNumberColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Edr_DFIAccountNumber' in table 'TORSATRA_ACH' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_ACH.Edr_DFIAccountNumberColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Edr_Amount() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_ACH.Edr_AmountColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Edr_Amount' in table 'TORSATRA_ACH' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_ACH.Edr_AmountColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Edr_IdentificationNumber() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_ACH.Edr_IdentificationNumberColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Edr_IdentificationNumber' in table 'TORSATRA_ACH' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_ACH.Edr_IdentificationNumberColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Edr_ReceivingCompanyName() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_ACH.Edr_ReceivingCompanyNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Edr_ReceivingCompanyName' in table 'TORSATRA_ACH' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_ACH.Edr_ReceivingCompanyNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Edr_DiscretionaryData() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_ACH.Edr_DiscretionaryDataColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Edr_DiscretionaryData' in table 'TORSATRA_ACH' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_ACH.Edr_DiscretionaryDataColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Edr_AddendaRecordIndicator() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_ACH.Edr_AddendaRecordIndicatorColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Edr_AddendaRecordIndicator' in table 'TORSATRA_ACH' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_ACH.Edr_AddendaRecordIndicatorColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Edr_TraceNumber() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_ACH.Edr_TraceNumberColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Edr_TraceNumber' in table 'TORSATRA_ACH' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_ACH.Edr_TraceNumberColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Bcr_ServiceClassCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_ACH.Bcr_ServiceClassCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bcr_ServiceClassCode' in table 'TORSATRA_ACH' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_ACH.Bcr_ServiceClassCodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Bcr_EntryAddendaCount() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_ACH.Bcr_EntryAddendaCountColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bcr_EntryAddendaCount' in table 'TORSATRA_ACH' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_ACH.Bcr_EntryAddendaCountColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Bcr_EntryHash() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_ACH.Bcr_EntryHashColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bcr_EntryHash' in table 'TORSATRA_ACH' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_ACH.Bcr_EntryHashColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Bcr_TotalDebitEntryDollarAmount() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_ACH.Bcr_TotalDebitEntryDollarAmountColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bcr_TotalDebitEntryDollarAmount' in table 'TORSATRA_ACH' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_ACH.Bcr_TotalDebitEntryDollarAmountColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Bcr_TotalDCreditEntryDollarAmount() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_ACH.Bcr_TotalDCreditEntryDollarAmountColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bcr_TotalDCreditEntryDollarAmount' in table 'TORSATRA_ACH' is DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_ACH.Bcr_TotalDCreditEntryDollarAmountColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Bcr_CompanyIdentification() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_ACH.Bcr_CompanyIdentificationColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bcr_CompanyIdentification' in table 'TORSATRA_ACH' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_ACH.Bcr_CompanyIdentificationColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
