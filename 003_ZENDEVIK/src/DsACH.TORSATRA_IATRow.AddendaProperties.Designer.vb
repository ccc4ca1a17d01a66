Partial Public Class DsACH
    Inherits Global.System.Data.DataSet
    
    Partial Public Class TORSATRA_IATRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fcr_TotalDebitEntryDollarAmountinFile() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Fcr_TotalDebitEntryDollarAmountinFileColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fcr_TotalDebitEntryDollarAmountinFile' in table 'TORSATRA_IAT' is D"& _ 
                            "BNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Fcr_TotalDebitEntryDollarAmountinFileColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fcr_TotalCreditEntryDollarAmountinFile() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Fcr_TotalCreditEntryDollarAmountinFileColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fcr_TotalCreditEntryDollarAmountinFile' in table 'TORSATRA_IAT' is D"& _ 
                            "BNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Fcr_TotalCreditEntryDollarAmountinFileColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fcr_Reserved() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Fcr_ReservedColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fcr_Reserved' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Fcr_ReservedColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Add1_RecordTypeCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Add1_RecordTypeCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Add1_RecordTypeCode' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Add1_RecordTypeCodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Add1_AddendaTypeCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Add1_AddendaTypeCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Add1_AddendaTypeCode' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Add1_AddendaTypeCodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Add1_TransactionTypeCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Add1_TransactionTypeCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Add1_TransactionTypeCode' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Add1_TransactionTypeCodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Add1_ForeignPaymentAmount() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Add1_ForeignPaymentAmountColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Add1_ForeignPaymentAmount' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Add1_ForeignPaymentAmountColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Add1_ForeignTraceNumber() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Add1_ForeignTraceNumberColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Add1_ForeignTraceNumber' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Add1_ForeignTraceNumberColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Add1_ReceivingCompanyNameIndividualName() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Add1_ReceivingCompanyNameIndividualNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Add1_ReceivingCompanyNameIndividualName' in table 'TORSATRA_IAT' is"& _ 
                            " DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Add1_ReceivingCompanyNameIndividualNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Add1_Reserved() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Add1_ReservedColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Add1_Reserved' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Add1_ReservedColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Add1_EntryDetailSequenceNumber() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Add1_EntryDetailSequenceNumberColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Add1_EntryDetailSequenceNumber' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Add1_EntryDetailSequenceNumberColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Add2_RecordTypeCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Add2_RecordTypeCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Add2_RecordTypeCode' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Add2_RecordTypeCodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Add2_AddendaTypeCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Add2_AddendaTypeCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Add2_AddendaTypeCode' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Add2_AddendaTypeCodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Add2_OriginatorName() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Add2_OriginatorNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Add2_OriginatorName' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Add2_OriginatorNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Add2_Reserved() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Add2_ReservedColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Add2_Reserved' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Add2_ReservedColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Add2_OriginatorStreetAddress() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Add2_OriginatorStreetAddressColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Add2_OriginatorStreetAddress' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Add2_OriginatorStreetAddressColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Add2_Reserved2() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Add2_Reserved2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Add2_Reserved2' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Add2_Reserved2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Add2_EntryDetailSequenceNumber() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Add2_EntryDetailSequenceNumberColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Add2_EntryDetailSequenceNumber' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Add2_EntryDetailSequenceNumberColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Add3_RecordTypeCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Add3_RecordTypeCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Add3_RecordTypeCode' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Add3_RecordTypeCodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Add3_AddendaTypeCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Add3_AddendaTypeCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Add3_AddendaTypeCode' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Add3_AddendaTypeCodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Add3_OriginatorCityStateProvince() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Add3_OriginatorCityStateProvinceColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Add3_OriginatorCityStateProvince' in table 'TORSATRA_IAT' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Add3_OriginatorCityStateProvinceColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Add3_OriginatorCountryPostalCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Add3_OriginatorCountryPostalCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Add3_OriginatorCountryPostalCode' in table 'TORSATRA_IAT' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Add3_OriginatorCountryPostalCodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Add3_Reserved() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Add3_ReservedColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Add3_Reserved' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Add3_ReservedColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Add3_EntryDetailSequenceNumber() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Add3_EntryDetailSequenceNumberColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Add3_EntryDetailSequenceNumber' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Add3_EntryDetailSequenceNumberColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Add4_RecordTypeCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Add4_RecordTypeCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Add4_RecordTypeCode' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Add4_RecordTypeCodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Add4_AddendaTypeCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Add4_AddendaTypeCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Add4_AddendaTypeCode' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Add4_AddendaTypeCodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Add4_OriginatingDFIName() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Add4_OriginatingDFINameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Add4_OriginatingDFIName' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Add4_OriginatingDFINameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Add4_OriginatingDFIIdentificationNumberQualifier() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Add4_OriginatingDFIIdentificationNumberQualifierColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Add4_OriginatingDFIIdentificationNumberQualifier' in table 'BMS"& _ 
                            "_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Add4_OriginatingDFIIdentificationNumberQualifierColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Add4_OriginatingDFIIdentification() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Add4_OriginatingDFIIdentificationColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Add4_OriginatingDFIIdentification' in table 'TORSATRA_IAT' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Add4_OriginatingDFIIdentificationColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Add4_OriginatingDFIBranchCountryCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Add4_OriginatingDFIBranchCountryCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Add4_OriginatingDFIBranchCountryCode' in table 'TORSATRA_IAT' is DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Add4_OriginatingDFIBranchCountryCodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Add4_Reserved() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Add4_ReservedColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Add4_Reserved' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Add4_ReservedColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Add4_EntryDetailSequenceNumber() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Add4_EntryDetailSequenceNumberColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Add4_EntryDetailSequenceNumber' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Add4_EntryDetailSequenceNumberColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Add5_RecordTypeCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Add5_RecordTypeCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Add5_RecordTypeCode' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Add5_RecordTypeCodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Add5_AddendaTypeCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_IAT.Add5_AddendaTypeCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Add5_AddendaTypeCode' in table 'TORSATRA_IAT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_IAT.Add5_AddendaTypeCodeColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
