Partial Public Class DsPhyCo
    Inherits Global.System.Data.DataSet
    
    Partial Public Class COUNT_SHEETDataTable
        Inherits Global.System.Data.TypedTableBase(Of COUNT_SHEETRow)
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event COUNT_SHEETRowDeleted As COUNT_SHEETRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Sub AddCOUNT_SHEETRow(ByVal row As COUNT_SHEETRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Function AddCOUNT_SHEETRow(ByVal PHYS_COUNT_ID As String, ByVal PART_ID As String, ByVal WAREHOUSE_ID As String, ByVal LOCATION_ID As String, ByVal TRACE_ID As String, ByVal COUNT_QTY As Decimal, ByVal COUNT_USER_ID As String, ByVal CAPTURE_TIME As Date, ByVal UPDATED_TO_TAG As String, ByVal COMMENTS As String) As COUNT_SHEETRow
            Dim rowCOUNT_SHEETRow As COUNT_SHEETRow = CType(Me.NewRow,COUNT_SHEETRow)
            Dim columnValuesArray() As Object = New Object() {PHYS_COUNT_ID, Nothing, PART_ID, WAREHOUSE_ID, LOCATION_ID, TRACE_ID, COUNT_QTY, COUNT_USER_ID, CAPTURE_TIME, UPDATED_TO_TAG, COMMENTS}
            rowCOUNT_SHEETRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowCOUNT_SHEETRow)
            Return rowCOUNT_SHEETRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function FindByROW_ID(ByVal ROW_ID As Long) As COUNT_SHEETRow
            Return CType(Me.Rows.Find(New Object() {ROW_ID}),COUNT_SHEETRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As COUNT_SHEETDataTable = CType(MyBase.Clone,COUNT_SHEETDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New COUNT_SHEETDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnPHYS_COUNT_ID = MyBase.Columns("PHYS_COUNT_ID")
            Me.columnROW_ID = MyBase.Columns("ROW_ID")
            Me.columnPART_ID = MyBase.Columns("PART_ID")
            Me.columnWAREHOUSE_ID = MyBase.Columns("WAREHOUSE_ID")
            Me.columnLOCATION_ID = MyBase.Columns("LOCATION_ID")
            Me.columnTRACE_ID = MyBase.Columns("TRACE_ID")
            Me.columnCOUNT_QTY = MyBase.Columns("COUNT_QTY")
            Me.columnCOUNT_USER_ID = MyBase.Columns("COUNT_USER_ID")
            Me.columnCAPTURE_TIME = MyBase.Columns("CAPTURE_TIME")
            Me.columnUPDATED_TO_TAG = MyBase.Columns("UPDATED_TO_TAG")
            Me.columnCOMMENTS = MyBase.Columns("COMMENTS")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Private Sub InitClass()
            Me.columnPHYS_COUNT_ID = New Global.System.Data.DataColumn("PHYS_COUNT_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPHYS_COUNT_ID)
            Me.columnROW_ID = New Global.System.Data.DataColumn("ROW_ID", GetType(Long), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnROW_ID)
            Me.columnPART_ID = New Global.System.Data.DataColumn("PART_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPART_ID)
            Me.columnWAREHOUSE_ID = New Global.System.Data.DataColumn("WAREHOUSE_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWAREHOUSE_ID)
            Me.columnLOCATION_ID = New Global.System.Data.DataColumn("LOCATION_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLOCATION_ID)
            Me.columnTRACE_ID = New Global.System.Data.DataColumn("TRACE_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTRACE_ID)
            Me.columnCOUNT_QTY = New Global.System.Data.DataColumn("COUNT_QTY", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCOUNT_QTY)
            Me.columnCOUNT_USER_ID = New Global.System.Data.DataColumn("COUNT_USER_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCOUNT_USER_ID)
            Me.columnCAPTURE_TIME = New Global.System.Data.DataColumn("CAPTURE_TIME", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCAPTURE_TIME)
            Me.columnUPDATED_TO_TAG = New Global.System.Data.DataColumn("UPDATED_TO_TAG", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUPDATED_TO_TAG)
            Me.columnCOMMENTS = New Global.System.Data.DataColumn("COMMENTS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCOMMENTS)
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.columnROW_ID}, true))
            Me.columnROW_ID.AutoIncrement = true
            Me.columnROW_ID.AutoIncrementSeed = 1
            Me.columnROW_ID.AllowDBNull = false
            Me.columnROW_ID.Unique = true
            Me.columnCOUNT_QTY.DefaultValue = CType(0,Decimal)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function NewCOUNT_SHEETRow() As COUNT_SHEETRow
            Return CType(Me.NewRow,COUNT_SHEETRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New COUNT_SHEETRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(COUNT_SHEETRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.COUNT_SHEETRowChangedEvent) Is Nothing) Then
                RaiseEvent COUNT_SHEETRowChanged(Me, New COUNT_SHEETRowChangeEvent(CType(e.Row,COUNT_SHEETRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.COUNT_SHEETRowChangingEvent) Is Nothing) Then
                RaiseEvent COUNT_SHEETRowChanging(Me, New COUNT_SHEETRowChangeEvent(CType(e.Row,COUNT_SHEETRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.COUNT_SHEETRowDeletedEvent) Is Nothing) Then
                RaiseEvent COUNT_SHEETRowDeleted(Me, New COUNT_SHEETRowChangeEvent(CType(e.Row,COUNT_SHEETRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.COUNT_SHEETRowDeletingEvent) Is Nothing) Then
                RaiseEvent COUNT_SHEETRowDeleting(Me, New COUNT_SHEETRowChangeEvent(CType(e.Row,COUNT_SHEETRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub RemoveCOUNT_SHEETRow(ByVal row As COUNT_SHEETRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As DsPhyCo = New DsPhyCo()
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
            attribute2.FixedValue = "COUNT_SHEETDataTable"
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
    Public Class PHYSICAL_COUNTRow
        Inherits Global.System.Data.DataRow
        
        Private tablePHYSICAL_COUNT As PHYSICAL_COUNTDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tablePHYSICAL_COUNT = CType(Me.Table,PHYSICAL_COUNTDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ID() As String
            Get
                Return CType(Me(Me.tablePHYSICAL_COUNT.IDColumn),String)
            End Get
            Set
                Me(Me.tablePHYSICAL_COUNT.IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property DESCRIPTION() As String
            Get
                Try 
                    Return CType(Me(Me.tablePHYSICAL_COUNT.DESCRIPTIONColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DESCRIPTION' in table 'PHYSICAL_COUNT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePHYSICAL_COUNT.DESCRIPTIONColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property START_DATE() As Date
            Get
                Return CType(Me(Me.tablePHYSICAL_COUNT.START_DATEColumn),Date)
            End Get
            Set
                Me(Me.tablePHYSICAL_COUNT.START_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property STARTING_TAG_NO() As Integer
            Get
                Return CType(Me(Me.tablePHYSICAL_COUNT.STARTING_TAG_NOColumn),Integer)
            End Get
            Set
                Me(Me.tablePHYSICAL_COUNT.STARTING_TAG_NOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property EXTRA_TAGS_BLANK() As Integer
            Get
                Return CType(Me(Me.tablePHYSICAL_COUNT.EXTRA_TAGS_BLANKColumn),Integer)
            End Get
            Set
                Me(Me.tablePHYSICAL_COUNT.EXTRA_TAGS_BLANKColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TAGS_PER_GROUP() As Integer
            Get
                Return CType(Me(Me.tablePHYSICAL_COUNT.TAGS_PER_GROUPColumn),Integer)
            End Get
            Set
                Me(Me.tablePHYSICAL_COUNT.TAGS_PER_GROUPColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property STATUS() As String
            Get
                Return CType(Me(Me.tablePHYSICAL_COUNT.STATUSColumn),String)
            End Get
            Set
                Me(Me.tablePHYSICAL_COUNT.STATUSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property LOCK_INVENTORY() As String
            Get
                Return CType(Me(Me.tablePHYSICAL_COUNT.LOCK_INVENTORYColumn),String)
            End Get
            Set
                Me(Me.tablePHYSICAL_COUNT.LOCK_INVENTORYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ADJ_GL_ACCT_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tablePHYSICAL_COUNT.ADJ_GL_ACCT_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ADJ_GL_ACCT_ID' in table 'PHYSICAL_COUNT' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tablePHYSICAL_COUNT.ADJ_GL_ACCT_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsDESCRIPTIONNull() As Boolean
            Return Me.IsNull(Me.tablePHYSICAL_COUNT.DESCRIPTIONColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetDESCRIPTIONNull()
            Me(Me.tablePHYSICAL_COUNT.DESCRIPTIONColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsADJ_GL_ACCT_IDNull() As Boolean
            Return Me.IsNull(Me.tablePHYSICAL_COUNT.ADJ_GL_ACCT_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetADJ_GL_ACCT_IDNull()
            Me(Me.tablePHYSICAL_COUNT.ADJ_GL_ACCT_IDColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class PHYS_COUNT_TAGRow
        Inherits Global.System.Data.DataRow
        
        Private tablePHYS_COUNT_TAG As PHYS_COUNT_TAGDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tablePHYS_COUNT_TAG = CType(Me.Table,PHYS_COUNT_TAGDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ROWID() As Integer
            Get
                Return CType(Me(Me.tablePHYS_COUNT_TAG.ROWIDColumn),Integer)
            End Get
            Set
                Me(Me.tablePHYS_COUNT_TAG.ROWIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PHYS_COUNT_ID() As String
            Get
                Return CType(Me(Me.tablePHYS_COUNT_TAG.PHYS_COUNT_IDColumn),String)
            End Get
            Set
                Me(Me.tablePHYS_COUNT_TAG.PHYS_COUNT_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TAG_NO() As Integer
            Get
                Return CType(Me(Me.tablePHYS_COUNT_TAG.TAG_NOColumn),Integer)
            End Get
            Set
                Me(Me.tablePHYS_COUNT_TAG.TAG_NOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property GROUP_NO() As Integer
            Get
                Return CType(Me(Me.tablePHYS_COUNT_TAG.GROUP_NOColumn),Integer)
            End Get
            Set
                Me(Me.tablePHYS_COUNT_TAG.GROUP_NOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PART_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tablePHYS_COUNT_TAG.PART_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PART_ID' in table 'PHYS_COUNT_TAG' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePHYS_COUNT_TAG.PART_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PRODUCT_CODE() As String
            Get
                Try 
                    Return CType(Me(Me.tablePHYS_COUNT_TAG.PRODUCT_CODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRODUCT_CODE' in table 'PHYS_COUNT_TAG' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePHYS_COUNT_TAG.PRODUCT_CODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property COMMODITY_CODE() As String
            Get
                Try 
                    Return CType(Me(Me.tablePHYS_COUNT_TAG.COMMODITY_CODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'COMMODITY_CODE' in table 'PHYS_COUNT_TAG' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tablePHYS_COUNT_TAG.COMMODITY_CODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property COUNT_QTY() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePHYS_COUNT_TAG.COUNT_QTYColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'COUNT_QTY' in table 'PHYS_COUNT_TAG' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePHYS_COUNT_TAG.COUNT_QTYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property COUNT_USER_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tablePHYS_COUNT_TAG.COUNT_USER_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'COUNT_USER_ID' in table 'PHYS_COUNT_TAG' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tablePHYS_COUNT_TAG.COUNT_USER_IDColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
