Option Strict Off
Option Explicit On

Partial Public Class DsACH
    Inherits Global.System.Data.DataSet
    
    Partial Public Class TORSATRA_IATRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsAdd5_EntryDetailSequenceNumberNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_IAT.Add5_EntryDetailSequenceNumberColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetAdd5_EntryDetailSequenceNumberNull()
            Me(Me.tableTORSATRA_IAT.Add5_EntryDetailSequenceNumberColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsAdd6_RecordTypeCodeNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_IAT.Add6_RecordTypeCodeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetAdd6_RecordTypeCodeNull()
            Me(Me.tableTORSATRA_IAT.Add6_RecordTypeCodeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsAdd6_AddendaTypeCodeNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_IAT.Add6_AddendaTypeCodeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetAdd6_AddendaTypeCodeNull()
            Me(Me.tableTORSATRA_IAT.Add6_AddendaTypeCodeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsAdd6_ReceiverIdentificationNumberNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_IAT.Add6_ReceiverIdentificationNumberColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetAdd6_ReceiverIdentificationNumberNull()
            Me(Me.tableTORSATRA_IAT.Add6_ReceiverIdentificationNumberColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsAdd6_ReceiverStreetAddressNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_IAT.Add6_ReceiverStreetAddressColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetAdd6_ReceiverStreetAddressNull()
            Me(Me.tableTORSATRA_IAT.Add6_ReceiverStreetAddressColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsAdd6_ReservedNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_IAT.Add6_ReservedColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetAdd6_ReservedNull()
            Me(Me.tableTORSATRA_IAT.Add6_ReservedColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsAdd6_EntryDetailSequenceNumberNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_IAT.Add6_EntryDetailSequenceNumberColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetAdd6_EntryDetailSequenceNumberNull()
            Me(Me.tableTORSATRA_IAT.Add6_EntryDetailSequenceNumberColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsAdd7_RecordTypeCodeNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_IAT.Add7_RecordTypeCodeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetAdd7_RecordTypeCodeNull()
            Me(Me.tableTORSATRA_IAT.Add7_RecordTypeCodeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsAdd7_AddendaTypeCodeNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_IAT.Add7_AddendaTypeCodeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetAdd7_AddendaTypeCodeNull()
            Me(Me.tableTORSATRA_IAT.Add7_AddendaTypeCodeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsAdd7_ReceiverCityStateProvinceNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_IAT.Add7_ReceiverCityStateProvinceColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetAdd7_ReceiverCityStateProvinceNull()
            Me(Me.tableTORSATRA_IAT.Add7_ReceiverCityStateProvinceColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsAdd7_ReceiverCountryPostalCodeNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_IAT.Add7_ReceiverCountryPostalCodeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetAdd7_ReceiverCountryPostalCodeNull()
            Me(Me.tableTORSATRA_IAT.Add7_ReceiverCountryPostalCodeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsAdd7_ReservedNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_IAT.Add7_ReservedColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetAdd7_ReservedNull()
            Me(Me.tableTORSATRA_IAT.Add7_ReservedColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsAdd7_EntryDetailSequenceNumberNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_IAT.Add7_EntryDetailSequenceNumberColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetAdd7_EntryDetailSequenceNumberNull()
            Me(Me.tableTORSATRA_IAT.Add7_EntryDetailSequenceNumberColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class TORSATRA_EFT80Row
        Inherits Global.System.Data.DataRow
        
        Private tableTORSATRA_EFT80 As TORSATRA_EFT80DataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableTORSATRA_EFT80 = CType(Me.Table,TORSATRA_EFT80DataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TORSATRA_ROWID() As Integer
            Get
                Return CType(Me(Me.tableTORSATRA_EFT80.TORSATRA_ROWIDColumn),Integer)
            End Get
            Set
                Me(Me.tableTORSATRA_EFT80.TORSATRA_ROWIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TORSATRA_BANK_ACCOUNT_ID() As String
            Get
                Return CType(Me(Me.tableTORSATRA_EFT80.TORSATRA_BANK_ACCOUNT_IDColumn),String)
            End Get
            Set
                Me(Me.tableTORSATRA_EFT80.TORSATRA_BANK_ACCOUNT_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TORSATRA_CONTROL_NO() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT80.TORSATRA_CONTROL_NOColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TORSATRA_CONTROL_NO' in table 'TORSATRA_EFT80' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT80.TORSATRA_CONTROL_NOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TORSATRA_CREATED_DATE() As Date
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT80.TORSATRA_CREATED_DATEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TORSATRA_CREATED_DATE' in table 'TORSATRA_EFT80' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT80.TORSATRA_CREATED_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TORSATRA_CREATED_BY() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT80.TORSATRA_CREATED_BYColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TORSATRA_CREATED_BY' in table 'TORSATRA_EFT80' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT80.TORSATRA_CREATED_BYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TORSATRA_TOTAL_LINE_CHARS() As Short
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT80.TORSATRA_TOTAL_LINE_CHARSColumn),Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TORSATRA_TOTAL_LINE_CHARS' in table 'TORSATRA_EFT80' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT80.TORSATRA_TOTAL_LINE_CHARSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TORSATRA_RECORD_TYPE() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT80.TORSATRA_RECORD_TYPEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TORSATRA_RECORD_TYPE' in table 'TORSATRA_EFT80' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT80.TORSATRA_RECORD_TYPEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property All_RecordTypeCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT80.All_RecordTypeCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'All_RecordTypeCode' in table 'TORSATRA_EFT80' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT80.All_RecordTypeCodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fhr_Filler1() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT80.Fhr_Filler1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fhr_Filler1' in table 'TORSATRA_EFT80' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT80.Fhr_Filler1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fhr_DestinationDataCenter() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT80.Fhr_DestinationDataCenterColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fhr_DestinationDataCenter' in table 'TORSATRA_EFT80' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT80.Fhr_DestinationDataCenterColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fhr_Filler2() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT80.Fhr_Filler2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fhr_Filler2' in table 'TORSATRA_EFT80' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT80.Fhr_Filler2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fhr_OriginatorNumber() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT80.Fhr_OriginatorNumberColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fhr_OriginatorNumber' in table 'TORSATRA_EFT80' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT80.Fhr_OriginatorNumberColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fhr_FileCreationDate() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT80.Fhr_FileCreationDateColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fhr_FileCreationDate' in table 'TORSATRA_EFT80' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT80.Fhr_FileCreationDateColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fhr_FileCreationNumber() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT80.Fhr_FileCreationNumberColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fhr_FileCreationNumber' in table 'TORSATRA_EFT80' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT80.Fhr_FileCreationNumberColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fhr_Filler3() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT80.Fhr_Filler3Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fhr_Filler3' in table 'TORSATRA_EFT80' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT80.Fhr_Filler3Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fhr_InstitutionNumber() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT80.Fhr_InstitutionNumberColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fhr_InstitutionNumber' in table 'TORSATRA_EFT80' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT80.Fhr_InstitutionNumberColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fhr_BranchTransitNumber() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT80.Fhr_BranchTransitNumberColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fhr_BranchTransitNumber' in table 'TORSATRA_EFT80' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT80.Fhr_BranchTransitNumberColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fhr_AccountNumber() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT80.Fhr_AccountNumberColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fhr_AccountNumber' in table 'TORSATRA_EFT80' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT80.Fhr_AccountNumberColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fhr_Filler4() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT80.Fhr_Filler4Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fhr_Filler4' in table 'TORSATRA_EFT80' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT80.Fhr_Filler4Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fhr_OriginatorShortName() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT80.Fhr_OriginatorShortNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fhr_OriginatorShortName' in table 'TORSATRA_EFT80' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT80.Fhr_OriginatorShortNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fhr_Filler5() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT80.Fhr_Filler5Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fhr_Filler5' in table 'TORSATRA_EFT80' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT80.Fhr_Filler5Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fhr_CurrencyIndicator() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT80.Fhr_CurrencyIndicatorColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fhr_CurrencyIndicator' in table 'TORSATRA_EFT80' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT80.Fhr_CurrencyIndicatorColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Fhr_Filler6() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT80.Fhr_Filler6Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fhr_Filler6' in table 'TORSATRA_EFT80' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT80.Fhr_Filler6Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Bhr_Filler1() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_EFT80.Bhr_Filler1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bhr_Filler1' in table 'TORSATRA_EFT80' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_EFT80.Bhr_Filler1Column) = value
            End Set
        End Property
        
    End Class
    
End Class
