Partial Public Class DsWIP
    Inherits Global.System.Data.DataSet
    
    Partial Public Class LT_DETAILSDataTable
        Inherits Global.System.Data.TypedTableBase(Of LT_DETAILSRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property TRANSACTION_DATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTRANSACTION_DATE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property LT_TYPEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLT_TYPE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property LT_DESCColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLT_DESC
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property LT_EMPLOYEE_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLT_EMPLOYEE_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property LT_EMPL_NAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLT_EMPL_NAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property LT_DEPARTMENT_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLT_DEPARTMENT_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property LT_HOURS_WORKEDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLT_HOURS_WORKED
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property LT_GOOD_QTYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLT_GOOD_QTY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property LT_BAD_QTYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLT_BAD_QTY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property LT_EARNING_CODE_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLT_EARNING_CODE_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
         Global.System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Default ReadOnly Property Item(ByVal index As Integer) As LT_DETAILSRow
            Get
                Return CType(Me.Rows(index),LT_DETAILSRow)
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Sub AddLT_DETAILSRow(ByVal row As LT_DETAILSRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Function AddLT_DETAILSRow( _
                    ByVal TRANSACTION_ID As Integer,  _
                    ByVal WORKORDER_BASE_ID As String,  _
                    ByVal WORKORDER_LOT_ID As String,  _
                    ByVal WORKORDER_SPLIT_ID As String,  _
                    ByVal WORKORDER_SUB_ID As String,  _
                    ByVal OPERATION_SEQ_NO As Short,  _
                    ByVal RESOURCE_ID As String,  _
                    ByVal ACT_LABOR_COST As Decimal,  _
                    ByVal ACT_BURDEN_COST As Decimal,  _
                    ByVal TRANSACTION_DATE As Date,  _
                    ByVal LT_TYPE As String,  _
                    ByVal LT_DESC As String,  _
                    ByVal LT_EMPLOYEE_ID As String,  _
                    ByVal LT_EMPL_NAME As String,  _
                    ByVal LT_DEPARTMENT_ID As String,  _
                    ByVal LT_HOURS_WORKED As Decimal,  _
                    ByVal LT_GOOD_QTY As Decimal,  _
                    ByVal LT_BAD_QTY As Decimal,  _
                    ByVal LT_EARNING_CODE_ID As String) As LT_DETAILSRow
            Dim rowLT_DETAILSRow As LT_DETAILSRow = CType(Me.NewRow,LT_DETAILSRow)
            Dim columnValuesArray() As Object = New Object() {TRANSACTION_ID, WORKORDER_BASE_ID, WORKORDER_LOT_ID, WORKORDER_SPLIT_ID, WORKORDER_SUB_ID, OPERATION_SEQ_NO, RESOURCE_ID, ACT_LABOR_COST, ACT_BURDEN_COST, TRANSACTION_DATE, LT_TYPE, LT_DESC, LT_EMPLOYEE_ID, LT_EMPL_NAME, LT_DEPARTMENT_ID, LT_HOURS_WORKED, LT_GOOD_QTY, LT_BAD_QTY, LT_EARNING_CODE_ID}
            rowLT_DETAILSRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowLT_DETAILSRow)
            Return rowLT_DETAILSRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function FindByTRANSACTION_ID(ByVal TRANSACTION_ID As Integer) As LT_DETAILSRow
            Return CType(Me.Rows.Find(New Object() {TRANSACTION_ID}),LT_DETAILSRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As LT_DETAILSDataTable = CType(MyBase.Clone,LT_DETAILSDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New LT_DETAILSDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnTRANSACTION_ID = MyBase.Columns("TRANSACTION_ID")
            Me.columnWORKORDER_BASE_ID = MyBase.Columns("WORKORDER_BASE_ID")
            Me.columnWORKORDER_LOT_ID = MyBase.Columns("WORKORDER_LOT_ID")
            Me.columnWORKORDER_SPLIT_ID = MyBase.Columns("WORKORDER_SPLIT_ID")
            Me.columnWORKORDER_SUB_ID = MyBase.Columns("WORKORDER_SUB_ID")
            Me.columnOPERATION_SEQ_NO = MyBase.Columns("OPERATION_SEQ_NO")
            Me.columnRESOURCE_ID = MyBase.Columns("RESOURCE_ID")
            Me.columnACT_LABOR_COST = MyBase.Columns("ACT_LABOR_COST")
            Me.columnACT_BURDEN_COST = MyBase.Columns("ACT_BURDEN_COST")
            Me.columnTRANSACTION_DATE = MyBase.Columns("TRANSACTION_DATE")
            Me.columnLT_TYPE = MyBase.Columns("LT_TYPE")
            Me.columnLT_DESC = MyBase.Columns("LT_DESC")
            Me.columnLT_EMPLOYEE_ID = MyBase.Columns("LT_EMPLOYEE_ID")
            Me.columnLT_EMPL_NAME = MyBase.Columns("LT_EMPL_NAME")
            Me.columnLT_DEPARTMENT_ID = MyBase.Columns("LT_DEPARTMENT_ID")
            Me.columnLT_HOURS_WORKED = MyBase.Columns("LT_HOURS_WORKED")
            Me.columnLT_GOOD_QTY = MyBase.Columns("LT_GOOD_QTY")
            Me.columnLT_BAD_QTY = MyBase.Columns("LT_BAD_QTY")
            Me.columnLT_EARNING_CODE_ID = MyBase.Columns("LT_EARNING_CODE_ID")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Private Sub InitClass()
            Me.columnTRANSACTION_ID = New Global.System.Data.DataColumn("TRANSACTION_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTRANSACTION_ID)
            Me.columnWORKORDER_BASE_ID = New Global.System.Data.DataColumn("WORKORDER_BASE_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWORKORDER_BASE_ID)
            Me.columnWORKORDER_LOT_ID = New Global.System.Data.DataColumn("WORKORDER_LOT_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWORKORDER_LOT_ID)
            Me.columnWORKORDER_SPLIT_ID = New Global.System.Data.DataColumn("WORKORDER_SPLIT_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWORKORDER_SPLIT_ID)
            Me.columnWORKORDER_SUB_ID = New Global.System.Data.DataColumn("WORKORDER_SUB_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWORKORDER_SUB_ID)
            Me.columnOPERATION_SEQ_NO = New Global.System.Data.DataColumn("OPERATION_SEQ_NO", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOPERATION_SEQ_NO)
            Me.columnRESOURCE_ID = New Global.System.Data.DataColumn("RESOURCE_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRESOURCE_ID)
            Me.columnACT_LABOR_COST = New Global.System.Data.DataColumn("ACT_LABOR_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnACT_LABOR_COST)
            Me.columnACT_BURDEN_COST = New Global.System.Data.DataColumn("ACT_BURDEN_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnACT_BURDEN_COST)
            Me.columnTRANSACTION_DATE = New Global.System.Data.DataColumn("TRANSACTION_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTRANSACTION_DATE)
            Me.columnLT_TYPE = New Global.System.Data.DataColumn("LT_TYPE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLT_TYPE)
            Me.columnLT_DESC = New Global.System.Data.DataColumn("LT_DESC", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLT_DESC)
            Me.columnLT_EMPLOYEE_ID = New Global.System.Data.DataColumn("LT_EMPLOYEE_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLT_EMPLOYEE_ID)
            Me.columnLT_EMPL_NAME = New Global.System.Data.DataColumn("LT_EMPL_NAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLT_EMPL_NAME)
            Me.columnLT_DEPARTMENT_ID = New Global.System.Data.DataColumn("LT_DEPARTMENT_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLT_DEPARTMENT_ID)
            Me.columnLT_HOURS_WORKED = New Global.System.Data.DataColumn("LT_HOURS_WORKED", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLT_HOURS_WORKED)
            Me.columnLT_GOOD_QTY = New Global.System.Data.DataColumn("LT_GOOD_QTY", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLT_GOOD_QTY)
            Me.columnLT_BAD_QTY = New Global.System.Data.DataColumn("LT_BAD_QTY", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLT_BAD_QTY)
            Me.columnLT_EARNING_CODE_ID = New Global.System.Data.DataColumn("LT_EARNING_CODE_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLT_EARNING_CODE_ID)
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.columnTRANSACTION_ID}, true))
            Me.columnTRANSACTION_ID.AllowDBNull = false
            Me.columnTRANSACTION_ID.Unique = true
            Me.columnWORKORDER_BASE_ID.MaxLength = 30
            Me.columnWORKORDER_LOT_ID.MaxLength = 3
            Me.columnWORKORDER_SPLIT_ID.MaxLength = 3
            Me.columnTRANSACTION_DATE.AllowDBNull = false
            Me.columnLT_TYPE.ReadOnly = true
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function NewLT_DETAILSRow() As LT_DETAILSRow
            Return CType(Me.NewRow,LT_DETAILSRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New LT_DETAILSRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(LT_DETAILSRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.LT_DETAILSRowChangedEvent) Is Nothing) Then
                RaiseEvent LT_DETAILSRowChanged(Me, New LT_DETAILSRowChangeEvent(CType(e.Row,LT_DETAILSRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.LT_DETAILSRowChangingEvent) Is Nothing) Then
                RaiseEvent LT_DETAILSRowChanging(Me, New LT_DETAILSRowChangeEvent(CType(e.Row,LT_DETAILSRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.LT_DETAILSRowDeletedEvent) Is Nothing) Then
                RaiseEvent LT_DETAILSRowDeleted(Me, New LT_DETAILSRowChangeEvent(CType(e.Row,LT_DETAILSRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.LT_DETAILSRowDeletingEvent) Is Nothing) Then
                RaiseEvent LT_DETAILSRowDeleting(Me, New LT_DETAILSRowChangeEvent(CType(e.Row,LT_DETAILSRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub RemoveLT_DETAILSRow(ByVal row As LT_DETAILSRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As DsWIP = New DsWIP()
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
            attribute2.FixedValue = "LT_DETAILSDataTable"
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
    
    <Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class INVOICES_DETAILSDataTable
        Inherits Global.System.Data.TypedTableBase(Of INVOICES_DETAILSRow)
        
        Private columnVOUCHER_ID As Global.System.Data.DataColumn
        
        Private columnWORKORDER_TYPE As Global.System.Data.DataColumn
        
        Private columnWORKORDER_BASE_ID As Global.System.Data.DataColumn
        
        Private columnWORKORDER_LOT_ID As Global.System.Data.DataColumn
        
        Private columnWORKORDER_SPLIT_ID As Global.System.Data.DataColumn
        
        Private columnPAY_MATERIAL_COST As Global.System.Data.DataColumn
        
        Private columnPAY_SERVICE_COST As Global.System.Data.DataColumn
        
        Private columnQTY As Global.System.Data.DataColumn
        
        Private columnREFERENCE As Global.System.Data.DataColumn
        
        Private columnPOSTING_DATE As Global.System.Data.DataColumn
        
        Private columnINVOICE_ID As Global.System.Data.DataColumn
        
        Private columnVENDOR_ID As Global.System.Data.DataColumn
        
        Private columnVENDOR_NAME As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "INVOICES_DETAILS"
            Me.BeginInit
            Me.InitClass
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
        
    End Class
    
End Class
