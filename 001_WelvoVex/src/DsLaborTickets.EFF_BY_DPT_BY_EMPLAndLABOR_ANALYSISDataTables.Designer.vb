Partial Public Class DsLaborTickets
    Inherits Global.System.Data.DataSet
    
    Partial Public Class EFF_BY_DPT_BY_EMPLDataTable
        Inherits Global.System.Data.TypedTableBase(Of EFF_BY_DPT_BY_EMPLRow)
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event EFF_BY_DPT_BY_EMPLRowChanged As EFF_BY_DPT_BY_EMPLRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event EFF_BY_DPT_BY_EMPLRowDeleting As EFF_BY_DPT_BY_EMPLRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event EFF_BY_DPT_BY_EMPLRowDeleted As EFF_BY_DPT_BY_EMPLRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Sub AddEFF_BY_DPT_BY_EMPLRow(ByVal row As EFF_BY_DPT_BY_EMPLRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Function AddEFF_BY_DPT_BY_EMPLRow(ByVal Department As String, ByVal Employee As String, ByVal Period As Short, ByVal SETUP_EFF As Decimal, ByVal RUN_EFF As Decimal) As EFF_BY_DPT_BY_EMPLRow
            Dim rowEFF_BY_DPT_BY_EMPLRow As EFF_BY_DPT_BY_EMPLRow = CType(Me.NewRow,EFF_BY_DPT_BY_EMPLRow)
            Dim columnValuesArray() As Object = New Object() {Department, Employee, Period, SETUP_EFF, RUN_EFF}
            rowEFF_BY_DPT_BY_EMPLRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowEFF_BY_DPT_BY_EMPLRow)
            Return rowEFF_BY_DPT_BY_EMPLRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As EFF_BY_DPT_BY_EMPLDataTable = CType(MyBase.Clone,EFF_BY_DPT_BY_EMPLDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New EFF_BY_DPT_BY_EMPLDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnDepartment = MyBase.Columns("Department")
            Me.columnEmployee = MyBase.Columns("Employee")
            Me.columnPeriod = MyBase.Columns("Period")
            Me.columnSETUP_EFF = MyBase.Columns("SETUP_EFF")
            Me.columnRUN_EFF = MyBase.Columns("RUN_EFF")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Private Sub InitClass()
            Me.columnDepartment = New Global.System.Data.DataColumn("Department", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDepartment)
            Me.columnEmployee = New Global.System.Data.DataColumn("Employee", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEmployee)
            Me.columnPeriod = New Global.System.Data.DataColumn("Period", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPeriod)
            Me.columnSETUP_EFF = New Global.System.Data.DataColumn("SETUP_EFF", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSETUP_EFF)
            Me.columnRUN_EFF = New Global.System.Data.DataColumn("RUN_EFF", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRUN_EFF)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function NewEFF_BY_DPT_BY_EMPLRow() As EFF_BY_DPT_BY_EMPLRow
            Return CType(Me.NewRow,EFF_BY_DPT_BY_EMPLRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New EFF_BY_DPT_BY_EMPLRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(EFF_BY_DPT_BY_EMPLRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.EFF_BY_DPT_BY_EMPLRowChangedEvent) Is Nothing) Then
                RaiseEvent EFF_BY_DPT_BY_EMPLRowChanged(Me, New EFF_BY_DPT_BY_EMPLRowChangeEvent(CType(e.Row,EFF_BY_DPT_BY_EMPLRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.EFF_BY_DPT_BY_EMPLRowChangingEvent) Is Nothing) Then
                RaiseEvent EFF_BY_DPT_BY_EMPLRowChanging(Me, New EFF_BY_DPT_BY_EMPLRowChangeEvent(CType(e.Row,EFF_BY_DPT_BY_EMPLRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.EFF_BY_DPT_BY_EMPLRowDeletedEvent) Is Nothing) Then
                RaiseEvent EFF_BY_DPT_BY_EMPLRowDeleted(Me, New EFF_BY_DPT_BY_EMPLRowChangeEvent(CType(e.Row,EFF_BY_DPT_BY_EMPLRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.EFF_BY_DPT_BY_EMPLRowDeletingEvent) Is Nothing) Then
                RaiseEvent EFF_BY_DPT_BY_EMPLRowDeleting(Me, New EFF_BY_DPT_BY_EMPLRowChangeEvent(CType(e.Row,EFF_BY_DPT_BY_EMPLRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub RemoveEFF_BY_DPT_BY_EMPLRow(ByVal row As EFF_BY_DPT_BY_EMPLRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As DsLaborTickets = New DsLaborTickets()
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
            attribute2.FixedValue = "EFF_BY_DPT_BY_EMPLDataTable"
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
    Partial Public Class LABOR_ANALYSISDataTable
        Inherits Global.System.Data.TypedTableBase(Of LABOR_ANALYSISRow)
        
        Private columnSkip As Global.System.Data.DataColumn
        
        Private columnSiteId As Global.System.Data.DataColumn
        
        Private columnWO_PART_ID As Global.System.Data.DataColumn
        
        Private columnWO_DESIRED_QTY As Global.System.Data.DataColumn
        
        Private columnWO_RECEIVED_QTY As Global.System.Data.DataColumn
        
        Private columnWO_STATUS As Global.System.Data.DataColumn
        
        Private columnWO_PRODUCT_CODE As Global.System.Data.DataColumn
        
        Private columnWO_WAREHOUSE_ID As Global.System.Data.DataColumn
        
        Private columnOP_COMPLETED_QTY As Global.System.Data.DataColumn
        
        Private columnOP_DEVIATED_QTY As Global.System.Data.DataColumn
        
        Private columnOP_STATUS As Global.System.Data.DataColumn
        
        Private columnLT_TYPE As Global.System.Data.DataColumn
        
        Private columnLT_EMPLOYEE_INFO As Global.System.Data.DataColumn
        
        Private columnLT_DPT As Global.System.Data.DataColumn
        
        Private columnLT_HOURS_BREAK As Global.System.Data.DataColumn
        
        Private columnLT_GOOD_QTY As Global.System.Data.DataColumn
        
        Private columnLT_BAD_QTY As Global.System.Data.DataColumn
        
        Private columnLT_TRX_DATE As Global.System.Data.DataColumn
        
        Private columnLT_INDIRECT_ID As Global.System.Data.DataColumn
        
        Private columnLT_TRX As Global.System.Data.DataColumn
        
        Private columnWO_BASE_ID As Global.System.Data.DataColumn
        
        Private columnWO_LOT_ID As Global.System.Data.DataColumn
        
        Private columnWO_SPLIT_ID As Global.System.Data.DataColumn
        
        Private columnOP_SUB_ID As Global.System.Data.DataColumn
        
        Private columnOP_SEQ As Global.System.Data.DataColumn
        
        Private columnOP_SETUP_HRS As Global.System.Data.DataColumn
        
        Private columnOP_RUN_HRS As Global.System.Data.DataColumn
        
        Private columnOP_CALC_QTY As Global.System.Data.DataColumn
        
        Private columnLT_TOT_HOURS_WORKED As Global.System.Data.DataColumn
        
        Private columnLT_SETUP_HOURS_WORKED As Global.System.Data.DataColumn
        
        Private columnLT_RUN_HOURS_WORKED As Global.System.Data.DataColumn
        
        Private columnLT_ESTIMATED_QTY As Global.System.Data.DataColumn
        
        Private columnLT_EFFICIENCY As Global.System.Data.DataColumn
        
        Private columnLT_DirectVsIndirect As Global.System.Data.DataColumn
        
        Private columnLT_IndirectDesc As Global.System.Data.DataColumn
        
        Private columnLT_RESOURCE As Global.System.Data.DataColumn
        
        Private columnLT_IN_PROCESS As Global.System.Data.DataColumn
        
        Private columnOP_ACT_SETUP_HRS As Global.System.Data.DataColumn
        
        Private columnOP_ACT_RUN_HRS As Global.System.Data.DataColumn
        
        Private columnIndirectGL As Global.System.Data.DataColumn
        
        Private columnACT_LABOR_COST As Global.System.Data.DataColumn
        
        Private columnACT_BURDEN_COST As Global.System.Data.DataColumn
        
        Private columnMonthYear As Global.System.Data.DataColumn
        
        Private columnYearMonth As Global.System.Data.DataColumn
        
        Private columnTOT_ACT_COST As Global.System.Data.DataColumn
        
        Private columnEARNING_CODE As Global.System.Data.DataColumn
        
        Private columnHOURLY_COST As Global.System.Data.DataColumn
        
        Private columnLT_DESCRIPTION As Global.System.Data.DataColumn
        
        Private columnLabor_GL_Acc As Global.System.Data.DataColumn
        
        Private columnBurden_GL_Acc As Global.System.Data.DataColumn
        
        Private columnLabor_GL_Acc_Desc As Global.System.Data.DataColumn
        
        Private columnBurden_GL_Acc_Desc As Global.System.Data.DataColumn
        
        Private columnCLOCK_IN As Global.System.Data.DataColumn
        
        Private columnCLOCK_OUT As Global.System.Data.DataColumn
        
        Private columnACT_CLOCK_IN As Global.System.Data.DataColumn
        
        Private columnACT_CLOCK_OUT As Global.System.Data.DataColumn
        
        Private columnUNADJ_CLOCK_IN As Global.System.Data.DataColumn
        
        Private columnUNADJ_CLOCK_OUT As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New()
            Me.New(false)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New(ByVal initExpressions As Boolean)
            MyBase.New
            Me.TableName = "LABOR_ANALYSIS"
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
        Public ReadOnly Property SkipColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSkip
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property SiteIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSiteId
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property WO_PART_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWO_PART_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property WO_DESIRED_QTYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWO_DESIRED_QTY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property WO_RECEIVED_QTYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWO_RECEIVED_QTY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property WO_STATUSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWO_STATUS
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property WO_PRODUCT_CODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWO_PRODUCT_CODE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property WO_WAREHOUSE_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWO_WAREHOUSE_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property OP_COMPLETED_QTYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOP_COMPLETED_QTY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property OP_DEVIATED_QTYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOP_DEVIATED_QTY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property OP_STATUSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOP_STATUS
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
        Public ReadOnly Property LT_EMPLOYEE_INFOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLT_EMPLOYEE_INFO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property LT_DPTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLT_DPT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property LT_HOURS_BREAKColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLT_HOURS_BREAK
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
        Public ReadOnly Property LT_TRX_DATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLT_TRX_DATE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property LT_INDIRECT_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLT_INDIRECT_ID
            End Get
        End Property
        
    End Class
    
End Class
