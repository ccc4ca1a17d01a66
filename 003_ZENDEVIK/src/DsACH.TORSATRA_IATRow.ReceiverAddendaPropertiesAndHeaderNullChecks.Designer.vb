Option Strict Off
Option Explicit On

Partial Public Class DsACH
    Inherits Global.System.Data.DataSet
    
    Partial Public Class TORSATRA_IATRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Add5_ReceivingDFIName() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Add5_ReceivingDFINameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Add5_ReceivingDFIName' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Add5_ReceivingDFINameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Add5_ReceivingDFIIdentificationNumberQualifier() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Add5_ReceivingDFIIdentificationNumberQualifierColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Add5_ReceivingDFIIdentificationNumberQualifier' in table 'TORSATRA_I"& _ 
                            "AT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Add5_ReceivingDFIIdentificationNumberQualifierColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Add5_ReceivingDFIIdentificationNumber() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Add5_ReceivingDFIIdentificationNumberColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Add5_ReceivingDFIIdentificationNumber' in table 'TORSATRA_IAT' is "& _ 
                            "DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Add5_ReceivingDFIIdentificationNumberColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Add5_ReceivingDFIBranchCountryCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Add5_ReceivingDFIBranchCountryCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Add5_ReceivingDFIBranchCountryCode' in table 'TORSATRA_IAT' is DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Add5_ReceivingDFIBranchCountryCodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Add5_Reserved() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Add5_ReservedColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Add5_Reserved' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Add5_ReservedColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Add5_EntryDetailSequenceNumber() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Add5_EntryDetailSequenceNumberColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Add5_EntryDetailSequenceNumber' in table 'TORSATRA_IAT' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Add5_EntryDetailSequenceNumberColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Add6_RecordTypeCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Add6_RecordTypeCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Add6_RecordTypeCode' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Add6_RecordTypeCodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Add6_AddendaTypeCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Add6_AddendaTypeCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Add6_AddendaTypeCode' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Add6_AddendaTypeCodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Add6_ReceiverIdentificationNumber() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Add6_ReceiverIdentificationNumberColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Add6_ReceiverIdentificationNumber' in table 'TORSATRA_IAT' is DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Add6_ReceiverIdentificationNumberColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Add6_ReceiverStreetAddress() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Add6_ReceiverStreetAddressColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Add6_ReceiverStreetAddress' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Add6_ReceiverStreetAddressColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Add6_Reserved() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Add6_ReservedColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Add6_Reserved' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Add6_ReservedColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Add6_EntryDetailSequenceNumber() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Add6_EntryDetailSequenceNumberColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Add6_EntryDetailSequenceNumber' in table 'TORSATRA_IAT' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Add6_EntryDetailSequenceNumberColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Add7_RecordTypeCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Add7_RecordTypeCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Add7_RecordTypeCode' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Add7_RecordTypeCodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Add7_AddendaTypeCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Add7_AddendaTypeCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Add7_AddendaTypeCode' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Add7_AddendaTypeCodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Add7_ReceiverCityStateProvince() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Add7_ReceiverCityStateProvinceColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Add7_ReceiverCityStateProvince' in table 'TORSATRA_IAT' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Add7_ReceiverCityStateProvinceColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Add7_ReceiverCountryPostalCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Add7_ReceiverCountryPostalCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Add7_ReceiverCountryPostalCode' in table 'TORSATRA_IAT' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Add7_ReceiverCountryPostalCodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Add7_Reserved() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Add7_ReservedColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Add7_Reserved' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Add7_ReservedColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Add7_EntryDetailSequenceNumber() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Add7_EntryDetailSequenceNumberColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Add7_EntryDetailSequenceNumber' in table 'TORSATRA_IAT' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Add7_EntryDetailSequenceNumberColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsTORSATRA_CONTROL_NONull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_IAT.TORSATRA_CONTROL_NOColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetTORSATRA_CONTROL_NONull()
            Me(Me.tableTORSATRA_IAT.TORSATRA_CONTROL_NOColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsTORSATRA_CREATED_DATENull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_IAT.TORSATRA_CREATED_DATEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetTORSATRA_CREATED_DATENull()
            Me(Me.tableTORSATRA_IAT.TORSATRA_CREATED_DATEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsTORSATRA_CREATED_BYNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_IAT.TORSATRA_CREATED_BYColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetTORSATRA_CREATED_BYNull()
            Me(Me.tableTORSATRA_IAT.TORSATRA_CREATED_BYColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsTORSATRA_TOTAL_LINE_CHARSNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_IAT.TORSATRA_TOTAL_LINE_CHARSColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetTORSATRA_TOTAL_LINE_CHARSNull()
            Me(Me.tableTORSATRA_IAT.TORSATRA_TOTAL_LINE_CHARSColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsTORSATRA_RECORD_TYPENull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_IAT.TORSATRA_RECORD_TYPEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetTORSATRA_RECORD_TYPENull()
            Me(Me.tableTORSATRA_IAT.TORSATRA_RECORD_TYPEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsAll_RecordTypeCodeNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_IAT.All_RecordTypeCodeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetAll_RecordTypeCodeNull()
            Me(Me.tableTORSATRA_IAT.All_RecordTypeCodeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsFhr_PriorityCodeNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_IAT.Fhr_PriorityCodeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetFhr_PriorityCodeNull()
            Me(Me.tableTORSATRA_IAT.Fhr_PriorityCodeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsFhr_ImmediateDestinationNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_IAT.Fhr_ImmediateDestinationColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetFhr_ImmediateDestinationNull()
            Me(Me.tableTORSATRA_IAT.Fhr_ImmediateDestinationColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsFhr_ImmediateOriginNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_IAT.Fhr_ImmediateOriginColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetFhr_ImmediateOriginNull()
            Me(Me.tableTORSATRA_IAT.Fhr_ImmediateOriginColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsFhr_FileCreationDateNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_IAT.Fhr_FileCreationDateColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetFhr_FileCreationDateNull()
            Me(Me.tableTORSATRA_IAT.Fhr_FileCreationDateColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsFhr_FileCreationTimeNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_IAT.Fhr_FileCreationTimeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetFhr_FileCreationTimeNull()
            Me(Me.tableTORSATRA_IAT.Fhr_FileCreationTimeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsFhr_FileIDModifierNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_IAT.Fhr_FileIDModifierColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetFhr_FileIDModifierNull()
            Me(Me.tableTORSATRA_IAT.Fhr_FileIDModifierColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsFhr_RecordSizeNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_IAT.Fhr_RecordSizeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetFhr_RecordSizeNull()
            Me(Me.tableTORSATRA_IAT.Fhr_RecordSizeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsFhr_BlockingFactorNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_IAT.Fhr_BlockingFactorColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetFhr_BlockingFactorNull()
            Me(Me.tableTORSATRA_IAT.Fhr_BlockingFactorColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsFhr_FormatCodeNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_IAT.Fhr_FormatCodeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetFhr_FormatCodeNull()
            Me(Me.tableTORSATRA_IAT.Fhr_FormatCodeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsFhr_ImmediateDestinationNameNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_IAT.Fhr_ImmediateDestinationNameColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetFhr_ImmediateDestinationNameNull()
            Me(Me.tableTORSATRA_IAT.Fhr_ImmediateDestinationNameColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsFhr_ImmediateOriginNameNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_IAT.Fhr_ImmediateOriginNameColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetFhr_ImmediateOriginNameNull()
            Me(Me.tableTORSATRA_IAT.Fhr_ImmediateOriginNameColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsFhr_ReferenceCodeNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_IAT.Fhr_ReferenceCodeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetFhr_ReferenceCodeNull()
            Me(Me.tableTORSATRA_IAT.Fhr_ReferenceCodeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsBhr_ServiceClassCodeNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_IAT.Bhr_ServiceClassCodeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetBhr_ServiceClassCodeNull()
            Me(Me.tableTORSATRA_IAT.Bhr_ServiceClassCodeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsBhr_IatIndicatorNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_IAT.Bhr_IatIndicatorColumn)
        End Function
        
    End Class
    
End Class
