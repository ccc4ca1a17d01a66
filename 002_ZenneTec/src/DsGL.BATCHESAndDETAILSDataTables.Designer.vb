Option Strict Off
Option Explicit On

Partial Public Class DsGL
    Inherits Global.System.Data.DataSet
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Partial Public Class BATCHESDataTable
        Inherits Global.System.Data.TypedTableBase(Of BATCHESRow)
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event BATCHESRowChanged As BATCHESRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event BATCHESRowDeleting As BATCHESRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event BATCHESRowDeleted As BATCHESRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Sub AddBATCHESRow(ByVal row As BATCHESRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Function AddBATCHESRow( _
                    ByVal ENTITY_ID As String,  _
                    ByVal CURRENCY_ID As String,  _
                    ByVal ACCT_YEAR As Decimal,  _
                    ByVal ACCT_PERIOD As Decimal,  _
                    ByVal BATCH_DATE As Date,  _
                    ByVal ACCOUNT_ID As String,  _
                    ByVal BATCH_ID As String,  _
                    ByVal DESCRIPTION As String,  _
                    ByVal USER_ID As String,  _
                    ByVal SITE_ID As String,  _
                    ByVal DEBIT_AMOUNT As Decimal,  _
                    ByVal CREDIT_AMOUNT As Decimal,  _
                    ByVal DETAILS_DEBIT_TOTAL As Decimal,  _
                    ByVal DETAILS_CREDIT_TOTAL As Decimal,  _
                    ByVal DIFF_DEBIT As Decimal,  _
                    ByVal DIFF_CREDIT As Decimal) As BATCHESRow
            Dim rowBATCHESRow As BATCHESRow = CType(Me.NewRow,BATCHESRow)
            Dim columnValuesArray() As Object = New Object() {ENTITY_ID, CURRENCY_ID, ACCT_YEAR, ACCT_PERIOD, BATCH_DATE, ACCOUNT_ID, BATCH_ID, DESCRIPTION, USER_ID, SITE_ID, DEBIT_AMOUNT, CREDIT_AMOUNT, DETAILS_DEBIT_TOTAL, DETAILS_CREDIT_TOTAL, DIFF_DEBIT, DIFF_CREDIT}
            rowBATCHESRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowBATCHESRow)
            Return rowBATCHESRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Function AddBATCHESRow( _
                    ByVal ENTITY_ID As String,  _
                    ByVal CURRENCY_ID As String,  _
                    ByVal ACCT_YEAR As Decimal,  _
                    ByVal ACCT_PERIOD As Decimal,  _
                    ByVal BATCH_DATE As Date,  _
                    ByVal ACCOUNT_ID As String,  _
                    ByVal BATCH_ID As String,  _
                    ByVal DESCRIPTION As String,  _
                    ByVal USER_ID As String,  _
                    ByVal SITE_ID As String,  _
                    ByVal DEBIT_AMOUNT As Decimal,  _
                    ByVal CREDIT_AMOUNT As Decimal,  _
                    ByVal DETAILS_DEBIT_TOTAL As Decimal,  _
                    ByVal DETAILS_CREDIT_TOTAL As Decimal) As BATCHESRow
            Dim rowBATCHESRow As BATCHESRow = CType(Me.NewRow,BATCHESRow)
            Dim columnValuesArray() As Object = New Object() {ENTITY_ID, CURRENCY_ID, ACCT_YEAR, ACCT_PERIOD, BATCH_DATE, ACCOUNT_ID, BATCH_ID, DESCRIPTION, USER_ID, SITE_ID, DEBIT_AMOUNT, CREDIT_AMOUNT, DETAILS_DEBIT_TOTAL, DETAILS_CREDIT_TOTAL, Nothing, Nothing}
            rowBATCHESRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowBATCHESRow)
            Return rowBATCHESRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As BATCHESDataTable = CType(MyBase.Clone,BATCHESDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New BATCHESDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnENTITY_ID = MyBase.Columns("ENTITY_ID")
            Me.columnCURRENCY_ID = MyBase.Columns("CURRENCY_ID")
            Me.columnACCT_YEAR = MyBase.Columns("ACCT_YEAR")
            Me.columnACCT_PERIOD = MyBase.Columns("ACCT_PERIOD")
            Me.columnBATCH_DATE = MyBase.Columns("BATCH_DATE")
            Me.columnACCOUNT_ID = MyBase.Columns("ACCOUNT_ID")
            Me.columnBATCH_ID = MyBase.Columns("BATCH_ID")
            Me.columnDESCRIPTION = MyBase.Columns("DESCRIPTION")
            Me.columnUSER_ID = MyBase.Columns("USER_ID")
            Me.columnSITE_ID = MyBase.Columns("SITE_ID")
            Me.columnDEBIT_AMOUNT = MyBase.Columns("DEBIT_AMOUNT")
            Me.columnCREDIT_AMOUNT = MyBase.Columns("CREDIT_AMOUNT")
            Me.columnDETAILS_DEBIT_TOTAL = MyBase.Columns("DETAILS_DEBIT_TOTAL")
            Me.columnDETAILS_CREDIT_TOTAL = MyBase.Columns("DETAILS_CREDIT_TOTAL")
            Me.columnDIFF_DEBIT = MyBase.Columns("DIFF_DEBIT")
            Me.columnDIFF_CREDIT = MyBase.Columns("DIFF_CREDIT")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Private Sub InitClass()
            Me.columnENTITY_ID = New Global.System.Data.DataColumn("ENTITY_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnENTITY_ID)
            Me.columnCURRENCY_ID = New Global.System.Data.DataColumn("CURRENCY_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCURRENCY_ID)
            Me.columnACCT_YEAR = New Global.System.Data.DataColumn("ACCT_YEAR", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnACCT_YEAR)
            Me.columnACCT_PERIOD = New Global.System.Data.DataColumn("ACCT_PERIOD", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnACCT_PERIOD)
            Me.columnBATCH_DATE = New Global.System.Data.DataColumn("BATCH_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBATCH_DATE)
            Me.columnACCOUNT_ID = New Global.System.Data.DataColumn("ACCOUNT_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnACCOUNT_ID)
            Me.columnBATCH_ID = New Global.System.Data.DataColumn("BATCH_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBATCH_ID)
            Me.columnDESCRIPTION = New Global.System.Data.DataColumn("DESCRIPTION", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDESCRIPTION)
            Me.columnUSER_ID = New Global.System.Data.DataColumn("USER_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUSER_ID)
            Me.columnSITE_ID = New Global.System.Data.DataColumn("SITE_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSITE_ID)
            Me.columnDEBIT_AMOUNT = New Global.System.Data.DataColumn("DEBIT_AMOUNT", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDEBIT_AMOUNT)
            Me.columnCREDIT_AMOUNT = New Global.System.Data.DataColumn("CREDIT_AMOUNT", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCREDIT_AMOUNT)
            Me.columnDETAILS_DEBIT_TOTAL = New Global.System.Data.DataColumn("DETAILS_DEBIT_TOTAL", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDETAILS_DEBIT_TOTAL)
            Me.columnDETAILS_CREDIT_TOTAL = New Global.System.Data.DataColumn("DETAILS_CREDIT_TOTAL", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDETAILS_CREDIT_TOTAL)
            Me.columnDIFF_DEBIT = New Global.System.Data.DataColumn("DIFF_DEBIT", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDIFF_DEBIT)
            Me.columnDIFF_CREDIT = New Global.System.Data.DataColumn("DIFF_CREDIT", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDIFF_CREDIT)
            Me.columnENTITY_ID.DefaultValue = CType("-",String)
            Me.columnDEBIT_AMOUNT.DefaultValue = CType(0,Decimal)
            Me.columnCREDIT_AMOUNT.DefaultValue = CType(0,Decimal)
            Me.columnDETAILS_DEBIT_TOTAL.DefaultValue = CType(0,Decimal)
            Me.columnDETAILS_CREDIT_TOTAL.DefaultValue = CType(0,Decimal)
            Me.columnDIFF_DEBIT.ReadOnly = true
            Me.columnDIFF_DEBIT.DefaultValue = CType(0,Decimal)
            Me.columnDIFF_CREDIT.ReadOnly = true
            Me.columnDIFF_CREDIT.DefaultValue = CType(0,Decimal)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function NewBATCHESRow() As BATCHESRow
            Return CType(Me.NewRow,BATCHESRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New BATCHESRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(BATCHESRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Private Sub InitExpressions()
            Me.DIFF_DEBITColumn.Expression = "DETAILS_DEBIT_TOTAL-DEBIT_AMOUNT"
            Me.DIFF_CREDITColumn.Expression = "DETAILS_CREDIT_TOTAL-CREDIT_AMOUNT"
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.BATCHESRowChangedEvent) Is Nothing) Then
                RaiseEvent BATCHESRowChanged(Me, New BATCHESRowChangeEvent(CType(e.Row,BATCHESRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.BATCHESRowChangingEvent) Is Nothing) Then
                RaiseEvent BATCHESRowChanging(Me, New BATCHESRowChangeEvent(CType(e.Row,BATCHESRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.BATCHESRowDeletedEvent) Is Nothing) Then
                RaiseEvent BATCHESRowDeleted(Me, New BATCHESRowChangeEvent(CType(e.Row,BATCHESRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.BATCHESRowDeletingEvent) Is Nothing) Then
                RaiseEvent BATCHESRowDeleting(Me, New BATCHESRowChangeEvent(CType(e.Row,BATCHESRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub RemoveBATCHESRow(ByVal row As BATCHESRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As DsGL = New DsGL()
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
            attribute2.FixedValue = "BATCHESDataTable"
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
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class DETAILSDataTable
        Inherits Global.System.Data.TypedTableBase(Of DETAILSRow)
        
        Private columnTypeNo As Global.System.Data.DataColumn
        
        Private columnBATCH_TYPE As Global.System.Data.DataColumn
        
        Private columnREFERENCE_OR_DOC As Global.System.Data.DataColumn
        
        Private columnAMOUNT As Global.System.Data.DataColumn
        
        Private columnAMOUNT_TYPE As Global.System.Data.DataColumn
        
        Private columnoSIGN As Global.System.Data.DataColumn
        
        Private columnFINAL_AMNT As Global.System.Data.DataColumn
        
        Private columnDOC_ID As Global.System.Data.DataColumn
        
        Private columnSITE_ID As Global.System.Data.DataColumn
        
        Private columnCURRENCY_ID As Global.System.Data.DataColumn
        
        Private columnGL_ACCOUNT_ID As Global.System.Data.DataColumn
        
        Private columnACTIVE_FLAG As Global.System.Data.DataColumn
        
        Private columnACC_TYPE As Global.System.Data.DataColumn
        
        Private columnACC_DESCRIPTION As Global.System.Data.DataColumn
        
        Private columnBATCH_ID As Global.System.Data.DataColumn
        
        Private columnPOSTING_STATUS As Global.System.Data.DataColumn
        
        Private columnACCT_YEAR As Global.System.Data.DataColumn
        
        Private columnACCT_PERIOD As Global.System.Data.DataColumn
        
        Private columnPOSTING_DATE As Global.System.Data.DataColumn
        
        Private columnDEBIT As Global.System.Data.DataColumn
        
        Private columnCREDIT As Global.System.Data.DataColumn
        
        Private columnENTITY_ID As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New()
            Me.New(false)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New(ByVal initExpressions As Boolean)
            MyBase.New
            Me.TableName = "DETAILS"
            Me.BeginInit
            Me.InitClass
            If initExpressions Then
                Me.InitExpressions
            End If
            Me.EndInit
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property TypeNoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTypeNo
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property BATCH_TYPEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBATCH_TYPE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property REFERENCE_OR_DOCColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnREFERENCE_OR_DOC
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property AMOUNTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAMOUNT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property AMOUNT_TYPEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAMOUNT_TYPE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property oSIGNColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnoSIGN
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property FINAL_AMNTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFINAL_AMNT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property DOC_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDOC_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property SITE_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSITE_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property CURRENCY_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCURRENCY_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property GL_ACCOUNT_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnGL_ACCOUNT_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACTIVE_FLAGColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACTIVE_FLAG
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACC_TYPEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACC_TYPE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACC_DESCRIPTIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACC_DESCRIPTION
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property BATCH_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBATCH_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property POSTING_STATUSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPOSTING_STATUS
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACCT_YEARColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACCT_YEAR
            End Get
        End Property
        
    End Class
    
End Class
