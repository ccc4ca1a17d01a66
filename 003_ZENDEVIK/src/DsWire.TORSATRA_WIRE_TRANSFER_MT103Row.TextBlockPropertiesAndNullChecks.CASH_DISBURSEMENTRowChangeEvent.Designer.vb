Option Strict Off
Option Explicit On

Partial Public Class DsWire
    Inherits Global.System.Data.DataSet
    
    Partial Public Class TORSATRA_WIRE_TRANSFER_MT103Row
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Block_4_Tag_23E() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_4_Tag_23EColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Block_4_Tag_23E' in table 'TORSATRA_WIRE_TRANSFER_MT103' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_4_Tag_23EColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Block_4_Tag_32A() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_4_Tag_32AColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Block_4_Tag_32A' in table 'TORSATRA_WIRE_TRANSFER_MT103' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_4_Tag_32AColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Block_4_Tag_36() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_4_Tag_36Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Block_4_Tag_36' in table 'TORSATRA_WIRE_TRANSFER_MT103' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_4_Tag_36Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Block_4_Tag_50() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_4_Tag_50Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Block_4_Tag_50' in table 'TORSATRA_WIRE_TRANSFER_MT103' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_4_Tag_50Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Block_4_Tag_52() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_4_Tag_52Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Block_4_Tag_52' in table 'TORSATRA_WIRE_TRANSFER_MT103' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_4_Tag_52Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Block_4_Tag_53() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_4_Tag_53Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Block_4_Tag_53' in table 'TORSATRA_WIRE_TRANSFER_MT103' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_4_Tag_53Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Block_4_Tag_56() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_4_Tag_56Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Block_4_Tag_56' in table 'TORSATRA_WIRE_TRANSFER_MT103' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_4_Tag_56Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Block_4_Tag_57() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_4_Tag_57Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Block_4_Tag_57' in table 'TORSATRA_WIRE_TRANSFER_MT103' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_4_Tag_57Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Block_4_Tag_59() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_4_Tag_59Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Block_4_Tag_59' in table 'TORSATRA_WIRE_TRANSFER_MT103' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_4_Tag_59Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Block_4_Tag_70() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_4_Tag_70Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Block_4_Tag_70' in table 'TORSATRA_WIRE_TRANSFER_MT103' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_4_Tag_70Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Block_4_Tag_71A() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_4_Tag_71AColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Block_4_Tag_71A' in table 'TORSATRA_WIRE_TRANSFER_MT103' is DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_4_Tag_71AColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Block_4_End() As String
            Get
                Try 
                    Return CType(Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_4_EndColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Block_4_End' in table 'TORSATRA_WIRE_TRANSFER_MT103' is DBNull."& _ 
                            "", e)
                End Try
            End Get
            Set
                Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_4_EndColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsTORSATRA_CONTROL_NONull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_WIRE_TRANSFER_MT103.TORSATRA_CONTROL_NOColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetTORSATRA_CONTROL_NONull()
            Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.TORSATRA_CONTROL_NOColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsTORSATRA_CREATED_DATENull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_WIRE_TRANSFER_MT103.TORSATRA_CREATED_DATEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetTORSATRA_CREATED_DATENull()
            Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.TORSATRA_CREATED_DATEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsTORSATRA_CREATED_BYNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_WIRE_TRANSFER_MT103.TORSATRA_CREATED_BYColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetTORSATRA_CREATED_BYNull()
            Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.TORSATRA_CREATED_BYColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsTORSATRA_TOTAL_LINE_CHARSNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_WIRE_TRANSFER_MT103.TORSATRA_TOTAL_LINE_CHARSColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetTORSATRA_TOTAL_LINE_CHARSNull()
            Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.TORSATRA_TOTAL_LINE_CHARSColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsTORSATRA_RECORD_TYPENull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_WIRE_TRANSFER_MT103.TORSATRA_RECORD_TYPEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetTORSATRA_RECORD_TYPENull()
            Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.TORSATRA_RECORD_TYPEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsBlock_1_SendingFinancialInstitutionInformationNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_1_SendingFinancialInstitutionInformationColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetBlock_1_SendingFinancialInstitutionInformationNull()
            Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_1_SendingFinancialInstitutionInformationColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsBlock_2_MessageType_Or_ReceivingFinancialInstitutionInformationNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_2_MessageType_Or_ReceivingFinancialInstitutionInformationColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetBlock_2_MessageType_Or_ReceivingFinancialInstitutionInformationNull()
            Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_2_MessageType_Or_ReceivingFinancialInstitutionInformationColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsBlock_3_AdditionalTagInformationNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_3_AdditionalTagInformationColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetBlock_3_AdditionalTagInformationNull()
            Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_3_AdditionalTagInformationColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsBlock_4_BeginningNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_4_BeginningColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetBlock_4_BeginningNull()
            Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_4_BeginningColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsBlock_4_Tag_20Null() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_4_Tag_20Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetBlock_4_Tag_20Null()
            Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_4_Tag_20Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsBlock_4_Tag_21FNull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_4_Tag_21FColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetBlock_4_Tag_21FNull()
            Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_4_Tag_21FColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsBlock_4_Tag_23ENull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_4_Tag_23EColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetBlock_4_Tag_23ENull()
            Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_4_Tag_23EColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsBlock_4_Tag_32ANull() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_4_Tag_32AColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetBlock_4_Tag_32ANull()
            Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_4_Tag_32AColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsBlock_4_Tag_36Null() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_4_Tag_36Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetBlock_4_Tag_36Null()
            Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_4_Tag_36Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsBlock_4_Tag_50Null() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_4_Tag_50Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetBlock_4_Tag_50Null()
            Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_4_Tag_50Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsBlock_4_Tag_52Null() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_4_Tag_52Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetBlock_4_Tag_52Null()
            Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_4_Tag_52Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsBlock_4_Tag_53Null() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_4_Tag_53Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetBlock_4_Tag_53Null()
            Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_4_Tag_53Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsBlock_4_Tag_56Null() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_4_Tag_56Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetBlock_4_Tag_56Null()
            Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_4_Tag_56Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsBlock_4_Tag_57Null() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_4_Tag_57Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetBlock_4_Tag_57Null()
            Me(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_4_Tag_57Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsBlock_4_Tag_59Null() As Boolean
            Return Me.IsNull(Me.tableTORSATRA_WIRE_TRANSFER_MT103.Block_4_Tag_59Column)
        End Function
        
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
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Partial Public Class CASH_DISBURSEMENTRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As CASH_DISBURSEMENTRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New(ByVal row As CASH_DISBURSEMENTRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Row() As CASH_DISBURSEMENTRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
    End Class
    
End Class
