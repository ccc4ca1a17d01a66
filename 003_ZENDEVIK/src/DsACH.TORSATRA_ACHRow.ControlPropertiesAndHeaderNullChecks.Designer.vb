Option Infer Off
Option Strict On
Option Explicit On

Partial Public Class DsACH
    Inherits Global.System.Data.DataSet
    
    Partial Public Class TORSATRA_ACHRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Bcr_MessageAuthenticationCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_ACH.Bcr_MessageAuthenticationCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bcr_MessageAuthenticationCode' in table 'TORSATRA_ACH' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_ACH.Bcr_MessageAuthenticationCodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Bcr_Reserved() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_ACH.Bcr_ReservedColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bcr_Reserved' in table 'TORSATRA_ACH' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_ACH.Bcr_ReservedColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Bcr_OriginatingDFIIdentification() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_ACH.Bcr_OriginatingDFIIdentificationColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bcr_OriginatingDFIIdentification' in table 'TORSATRA_ACH' is DB"& _ 
                            "Null.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_ACH.Bcr_OriginatingDFIIdentificationColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Bcr_BatchNumber() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_ACH.Bcr_BatchNumberColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bcr_BatchNumber' in table 'TORSATRA_ACH' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_ACH.Bcr_BatchNumberColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fcr_BatchCount() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_ACH.Fcr_BatchCountColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fcr_BatchCount' in table 'TORSATRA_ACH' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_ACH.Fcr_BatchCountColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fcr_BlockCount() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_ACH.Fcr_BlockCountColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fcr_BlockCount' in table 'TORSATRA_ACH' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_ACH.Fcr_BlockCountColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fcr_EntryAddendaCount() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_ACH.Fcr_EntryAddendaCountColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fcr_EntryAddendaCount' in table 'TORSATRA_ACH' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_ACH.Fcr_EntryAddendaCountColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fcr_EntryHash() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_ACH.Fcr_EntryHashColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fcr_EntryHash' in table 'TORSATRA_ACH' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_ACH.Fcr_EntryHashColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fcr_TotalDebitEntryDollarAmountinFile() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_ACH.Fcr_TotalDebitEntryDollarAmountinFileColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fcr_TotalDebitEntryDollarAmountinFile' in table 'TORSATRA_ACH' is D"& _ 
                            "BNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_ACH.Fcr_TotalDebitEntryDollarAmountinFileColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fcr_TotalCreditEntryDollarAmountinFile() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_ACH.Fcr_TotalCreditEntryDollarAmountinFileColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fcr_TotalCreditEntryDollarAmountinFile' in table 'TORSATRA_ACH' is D"& _ 
                            "BNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_ACH.Fcr_TotalCreditEntryDollarAmountinFileColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fcr_Reserved() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_ACH.Fcr_ReservedColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fcr_Reserved' in table 'TORSATRA_ACH' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_ACH.Fcr_ReservedColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsTORSATRA_CONTROL_NONull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_ACH.TORSATRA_CONTROL_NOColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetTORSATRA_CONTROL_NONull()
            Me(Me.tableTORSATRA_ACH.TORSATRA_CONTROL_NOColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsTORSATRA_CREATED_DATENull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_ACH.TORSATRA_CREATED_DATEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetTORSATRA_CREATED_DATENull()
            Me(Me.tableTORSATRA_ACH.TORSATRA_CREATED_DATEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsTORSATRA_CREATED_BYNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_ACH.TORSATRA_CREATED_BYColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetTORSATRA_CREATED_BYNull()
            Me(Me.tableTORSATRA_ACH.TORSATRA_CREATED_BYColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsTORSATRA_TOTAL_LINE_CHARSNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_ACH.TORSATRA_TOTAL_LINE_CHARSColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetTORSATRA_TOTAL_LINE_CHARSNull()
            Me(Me.tableTORSATRA_ACH.TORSATRA_TOTAL_LINE_CHARSColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsTORSATRA_RECORD_TYPENull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_ACH.TORSATRA_RECORD_TYPEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetTORSATRA_RECORD_TYPENull()
            Me(Me.tableTORSATRA_ACH.TORSATRA_RECORD_TYPEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsAll_RecordTypeCodeNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_ACH.All_RecordTypeCodeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetAll_RecordTypeCodeNull()
            Me(Me.tableTORSATRA_ACH.All_RecordTypeCodeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsFhr_PriorityCodeNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_ACH.Fhr_PriorityCodeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetFhr_PriorityCodeNull()
            Me(Me.tableTORSATRA_ACH.Fhr_PriorityCodeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsFhr_ImmediateDestinationNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_ACH.Fhr_ImmediateDestinationColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetFhr_ImmediateDestinationNull()
            Me(Me.tableTORSATRA_ACH.Fhr_ImmediateDestinationColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsFhr_ImmediateOriginNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_ACH.Fhr_ImmediateOriginColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetFhr_ImmediateOriginNull()
            Me(Me.tableTORSATRA_ACH.Fhr_ImmediateOriginColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsFhr_FileCreationDateNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_ACH.Fhr_FileCreationDateColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetFhr_FileCreationDateNull()
            Me(Me.tableTORSATRA_ACH.Fhr_FileCreationDateColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsFhr_FileCreationTimeNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_ACH.Fhr_FileCreationTimeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetFhr_FileCreationTimeNull()
            Me(Me.tableTORSATRA_ACH.Fhr_FileCreationTimeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsFhr_FileIDModifierNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_ACH.Fhr_FileIDModifierColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetFhr_FileIDModifierNull()
            Me(Me.tableTORSATRA_ACH.Fhr_FileIDModifierColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsFhr_RecordSizeNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_ACH.Fhr_RecordSizeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetFhr_RecordSizeNull()
            Me(Me.tableTORSATRA_ACH.Fhr_RecordSizeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsFhr_BlockingFactorNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_ACH.Fhr_BlockingFactorColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetFhr_BlockingFactorNull()
            Me(Me.tableTORSATRA_ACH.Fhr_BlockingFactorColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsFhr_FormatCodeNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_ACH.Fhr_FormatCodeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetFhr_FormatCodeNull()
            Me(Me.tableTORSATRA_ACH.Fhr_FormatCodeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsFhr_ImmediateDestinationNameNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_ACH.Fhr_ImmediateDestinationNameColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetFhr_ImmediateDestinationNameNull()
            Me(Me.tableTORSATRA_ACH.Fhr_ImmediateDestinationNameColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsFhr_ImmediateOriginNameNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_ACH.Fhr_ImmediateOriginNameColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetFhr_ImmediateOriginNameNull()
            Me(Me.tableTORSATRA_ACH.Fhr_ImmediateOriginNameColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsFhr_ReferenceCodeNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_ACH.Fhr_ReferenceCodeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetFhr_ReferenceCodeNull()
            Me(Me.tableTORSATRA_ACH.Fhr_ReferenceCodeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsBhr_ServiceClassCodeNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_ACH.Bhr_ServiceClassCodeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetBhr_ServiceClassCodeNull()
            Me(Me.tableTORSATRA_ACH.Bhr_ServiceClassCodeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsBhr_CompanyNameNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_ACH.Bhr_CompanyNameColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetBhr_CompanyNameNull()
            Me(Me.tableTORSATRA_ACH.Bhr_CompanyNameColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsBhr_CompanyDiscretionaryDataNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_ACH.Bhr_CompanyDiscretionaryDataColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetBhr_CompanyDiscretionaryDataNull()
            Me(Me.tableTORSATRA_ACH.Bhr_CompanyDiscretionaryDataColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsBhr_CompanyIdentificationNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_ACH.Bhr_CompanyIdentificationColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetBhr_CompanyIdentificationNull()
            Me(Me.tableTORSATRA_ACH.Bhr_CompanyIdentificationColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsBhr_StandardEntryClassCodeNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_ACH.Bhr_StandardEntryClassCodeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetBhr_StandardEntryClassCodeNull()
            Me(Me.tableTORSATRA_ACH.Bhr_StandardEntryClassCodeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsBhr_CompanyEntryDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_ACH.Bhr_CompanyEntryDescriptionColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetBhr_CompanyEntryDescriptionNull()
            Me(Me.tableTORSATRA_ACH.Bhr_CompanyEntryDescriptionColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsBhr_CompanyDescriptiveDateNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_ACH.Bhr_CompanyDescriptiveDateColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetBhr_CompanyDescriptiveDateNull()
            Me(Me.tableTORSATRA_ACH.Bhr_CompanyDescriptiveDateColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsBhr_EffectiveEntryDateNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_ACH.Bhr_EffectiveEntryDateColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetBhr_EffectiveEntryDateNull()
            Me(Me.tableTORSATRA_ACH.Bhr_EffectiveEntryDateColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsBhr_SettlementDateNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_ACH.Bhr_SettlementDateColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetBhr_SettlementDateNull()
            Me(Me.tableTORSATRA_ACH.Bhr_SettlementDateColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsBhr_OriginatorStatusCodeNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_ACH.Bhr_OriginatorStatusCodeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetBhr_OriginatorStatusCodeNull()
            Me(Me.tableTORSATRA_ACH.Bhr_OriginatorStatusCodeColumn) = Global.System.Convert.DBNull
        End Sub
        
    End Class
    
End Class
