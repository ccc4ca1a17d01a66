Option Strict Off
Option Explicit On

Partial Public Class DsAccountBalances
    Inherits Global.System.Data.DataSet
    
    Partial Public Class ACCOUNT_BALANCE_MAPPED_DBDataTable
        Inherits Global.System.Data.TypedTableBase(Of ACCOUNT_BALANCE_MAPPED_DBRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnACCOUNT_ID = MyBase.Columns("ACCOUNT_ID")
            Me.columnAccDesc = MyBase.Columns("AccDesc")
            Me.columnACC_TYPE = MyBase.Columns("ACC_TYPE")
            Me.columnCURRENCY_ID = MyBase.Columns("CURRENCY_ID")
            Me.columnENTITY_ID = MyBase.Columns("ENTITY_ID")
            Me.columnPARENT_ACCT_ID = MyBase.Columns("PARENT_ACCT_ID")
            Me.columnACCT_PERIOD = MyBase.Columns("ACCT_PERIOD")
            Me.columnCALC_BAL_SIGN = MyBase.Columns("CALC_BAL_SIGN")
            Me.columnCALC_BAL = MyBase.Columns("CALC_BAL")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Private Sub InitClass()
            Me.columnACCOUNT_ID = New Global.System.Data.DataColumn("ACCOUNT_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnACCOUNT_ID)
            Me.columnAccDesc = New Global.System.Data.DataColumn("AccDesc", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAccDesc)
            Me.columnACC_TYPE = New Global.System.Data.DataColumn("ACC_TYPE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnACC_TYPE)
            Me.columnCURRENCY_ID = New Global.System.Data.DataColumn("CURRENCY_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCURRENCY_ID)
            Me.columnENTITY_ID = New Global.System.Data.DataColumn("ENTITY_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnENTITY_ID)
            Me.columnPARENT_ACCT_ID = New Global.System.Data.DataColumn("PARENT_ACCT_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPARENT_ACCT_ID)
            Me.columnACCT_PERIOD = New Global.System.Data.DataColumn("ACCT_PERIOD", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnACCT_PERIOD)
            Me.columnCALC_BAL_SIGN = New Global.System.Data.DataColumn("CALC_BAL_SIGN", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCALC_BAL_SIGN)
            Me.columnCALC_BAL = New Global.System.Data.DataColumn("CALC_BAL", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCALC_BAL)
            Me.columnACCOUNT_ID.AllowDBNull = false
            Me.columnACCOUNT_ID.MaxLength = 30
            Me.columnAccDesc.ReadOnly = true
            Me.columnAccDesc.MaxLength = 120
            Me.columnACC_TYPE.AllowDBNull = false
            Me.columnACC_TYPE.MaxLength = 1
            Me.columnCURRENCY_ID.AllowDBNull = false
            Me.columnCURRENCY_ID.MaxLength = 15
            Me.columnENTITY_ID.AllowDBNull = false
            Me.columnENTITY_ID.MaxLength = 5
            Me.columnPARENT_ACCT_ID.ReadOnly = true
            Me.columnPARENT_ACCT_ID.MaxLength = 30
            Me.columnACCT_PERIOD.AllowDBNull = false
            Me.columnCALC_BAL_SIGN.ReadOnly = true
            Me.columnCALC_BAL.ReadOnly = true
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function NewACCOUNT_BALANCE_MAPPED_DBRow() As ACCOUNT_BALANCE_MAPPED_DBRow
            Return CType(Me.NewRow,ACCOUNT_BALANCE_MAPPED_DBRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ACCOUNT_BALANCE_MAPPED_DBRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ACCOUNT_BALANCE_MAPPED_DBRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent ACCOUNT_BALANCE_MAPPED_DBRowChanged(Me, New ACCOUNT_BALANCE_MAPPED_DBRowChangeEvent(CType(e.Row,ACCOUNT_BALANCE_MAPPED_DBRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent ACCOUNT_BALANCE_MAPPED_DBRowChanging(Me, New ACCOUNT_BALANCE_MAPPED_DBRowChangeEvent(CType(e.Row,ACCOUNT_BALANCE_MAPPED_DBRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent ACCOUNT_BALANCE_MAPPED_DBRowDeleted(Me, New ACCOUNT_BALANCE_MAPPED_DBRowChangeEvent(CType(e.Row,ACCOUNT_BALANCE_MAPPED_DBRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent ACCOUNT_BALANCE_MAPPED_DBRowDeleting(Me, New ACCOUNT_BALANCE_MAPPED_DBRowChangeEvent(CType(e.Row,ACCOUNT_BALANCE_MAPPED_DBRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub RemoveACCOUNT_BALANCE_MAPPED_DBRow(ByVal row As ACCOUNT_BALANCE_MAPPED_DBRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As DsAccountBalances = New DsAccountBalances()
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            any1.MinOccurs = New Decimal(0)
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            Dim any2 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute1.Name = "namespace"
            attribute1.FixedValue = ds.Namespace
            type.Attributes.Add(attribute1)
            Dim attribute2 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute2.Name = "tableTypeName"
            attribute2.FixedValue = "ACCOUNT_BALANCE_MAPPED_DBDataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
            If xs.Contains(dsSchema.TargetNamespace) Then
                Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Try 
                    Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                    dsSchema.Write(s1)
                    Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                    Do While schemas.MoveNext
                        schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                        s2.SetLength(0)
                        schema.Write(s2)
                        If (s1.Length = s2.Length) Then
                            s1.Position = 0
                            s2.Position = 0
                            
                            Do While ((s1.Position <> s1.Length)  _
                                        AndAlso (s1.ReadByte = s2.ReadByte))
                                
                                
                            Loop
                            If (s1.Position = s1.Length) Then
                                Return type
                            End If
                        End If
                        
                    Loop
                Finally
                    If (Not (s1) Is Nothing) Then
                        s1.Close
                    End If
                    If (Not (s2) Is Nothing) Then
                        s2.Close
                    End If
                End Try
            End If
            xs.Add(dsSchema)
            Return type
        End Function
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Public Class ACCOUNT_PERIODRow
        Inherits Global.System.Data.DataRow
        
        Private tableACCOUNT_PERIOD As ACCOUNT_PERIODDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableACCOUNT_PERIOD = CType(Me.Table,ACCOUNT_PERIODDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACCT_YEAR() As Decimal
            Get
                Return CType(Me(Me.tableACCOUNT_PERIOD.ACCT_YEARColumn),Decimal)
            End Get
            Set
                Me(Me.tableACCOUNT_PERIOD.ACCT_YEARColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACCT_PERIOD() As Decimal
            Get
                Return CType(Me(Me.tableACCOUNT_PERIOD.ACCT_PERIODColumn),Decimal)
            End Get
            Set
                Me(Me.tableACCOUNT_PERIOD.ACCT_PERIODColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property STATUS() As String
            Get
                Return CType(Me(Me.tableACCOUNT_PERIOD.STATUSColumn),String)
            End Get
            Set
                Me(Me.tableACCOUNT_PERIOD.STATUSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property BEGIN_DATE() As Date
            Get
                Try 
                    Return CType(Me(Me.tableACCOUNT_PERIOD.BEGIN_DATEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BEGIN_DATE' in table 'ACCOUNT_PERIOD' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableACCOUNT_PERIOD.BEGIN_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property END_DATE() As Date
            Get
                Try 
                    Return CType(Me(Me.tableACCOUNT_PERIOD.END_DATEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'END_DATE' in table 'ACCOUNT_PERIOD' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableACCOUNT_PERIOD.END_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsBEGIN_DATENull() As Boolean
            Return Me.IsNull(Me.tableACCOUNT_PERIOD.BEGIN_DATEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetBEGIN_DATENull()
            Me(Me.tableACCOUNT_PERIOD.BEGIN_DATEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsEND_DATENull() As Boolean
            Return Me.IsNull(Me.tableACCOUNT_PERIOD.END_DATEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetEND_DATENull()
            Me(Me.tableACCOUNT_PERIOD.END_DATEColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class TEMP_FOR_CHART_BAL_SHEETRow
        Inherits Global.System.Data.DataRow
        
        Private tableTEMP_FOR_CHART_BAL_SHEET As TEMP_FOR_CHART_BAL_SHEETDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableTEMP_FOR_CHART_BAL_SHEET = CType(Me.Table,TEMP_FOR_CHART_BAL_SHEETDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACCOUNT() As String
            Get
                Try 
                    Return CType(Me(Me.tableTEMP_FOR_CHART_BAL_SHEET.ACCOUNTColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACCOUNT' in table 'TEMP_FOR_CHART_BAL_SHEET' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTEMP_FOR_CHART_BAL_SHEET.ACCOUNTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Jan() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableTEMP_FOR_CHART_BAL_SHEET.JanColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Jan' in table 'TEMP_FOR_CHART_BAL_SHEET' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTEMP_FOR_CHART_BAL_SHEET.JanColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Feb() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableTEMP_FOR_CHART_BAL_SHEET.FebColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Feb' in table 'TEMP_FOR_CHART_BAL_SHEET' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTEMP_FOR_CHART_BAL_SHEET.FebColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Mar() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableTEMP_FOR_CHART_BAL_SHEET.MarColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Mar' in table 'TEMP_FOR_CHART_BAL_SHEET' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTEMP_FOR_CHART_BAL_SHEET.MarColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Apr() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableTEMP_FOR_CHART_BAL_SHEET.AprColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Apr' in table 'TEMP_FOR_CHART_BAL_SHEET' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTEMP_FOR_CHART_BAL_SHEET.AprColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property May() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableTEMP_FOR_CHART_BAL_SHEET.MayColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'May' in table 'TEMP_FOR_CHART_BAL_SHEET' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTEMP_FOR_CHART_BAL_SHEET.MayColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Jun() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableTEMP_FOR_CHART_BAL_SHEET.JunColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Jun' in table 'TEMP_FOR_CHART_BAL_SHEET' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTEMP_FOR_CHART_BAL_SHEET.JunColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Jul() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableTEMP_FOR_CHART_BAL_SHEET.JulColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Jul' in table 'TEMP_FOR_CHART_BAL_SHEET' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTEMP_FOR_CHART_BAL_SHEET.JulColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Aug() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableTEMP_FOR_CHART_BAL_SHEET.AugColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Aug' in table 'TEMP_FOR_CHART_BAL_SHEET' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTEMP_FOR_CHART_BAL_SHEET.AugColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Sep() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableTEMP_FOR_CHART_BAL_SHEET.SepColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Sep' in table 'TEMP_FOR_CHART_BAL_SHEET' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTEMP_FOR_CHART_BAL_SHEET.SepColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Oct() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableTEMP_FOR_CHART_BAL_SHEET.OctColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Oct' in table 'TEMP_FOR_CHART_BAL_SHEET' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTEMP_FOR_CHART_BAL_SHEET.OctColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Nov() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableTEMP_FOR_CHART_BAL_SHEET.NovColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Nov' in table 'TEMP_FOR_CHART_BAL_SHEET' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTEMP_FOR_CHART_BAL_SHEET.NovColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Dec() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableTEMP_FOR_CHART_BAL_SHEET.DecColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Dec' in table 'TEMP_FOR_CHART_BAL_SHEET' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTEMP_FOR_CHART_BAL_SHEET.DecColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsACCOUNTNull() As Boolean
            Return Me.IsNull(Me.tableTEMP_FOR_CHART_BAL_SHEET.ACCOUNTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetACCOUNTNull()
            Me(Me.tableTEMP_FOR_CHART_BAL_SHEET.ACCOUNTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsJanNull() As Boolean
            Return Me.IsNull(Me.tableTEMP_FOR_CHART_BAL_SHEET.JanColumn)
        End Function
        
    End Class
    
End Class
