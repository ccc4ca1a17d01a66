Option Strict Off
Option Explicit On

Partial Public Class DsGP
    Inherits Global.System.Data.DataSet
    
    Partial Public Class SHIPMENT_DETAILDataTable
        Inherits Global.System.Data.TypedTableBase(Of SHIPMENT_DETAILRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnDIST_COST = MyBase.Columns("DIST_COST")
            Me.columnDIST_MATERIAL = MyBase.Columns("DIST_MATERIAL")
            Me.columnDIST_LABOR = MyBase.Columns("DIST_LABOR")
            Me.columnDIST_BURDEN = MyBase.Columns("DIST_BURDEN")
            Me.columnDIST_SERVICE = MyBase.Columns("DIST_SERVICE")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Private Sub InitClass()
            Me.columnDIST_COST = New Global.System.Data.DataColumn("DIST_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDIST_COST)
            Me.columnDIST_MATERIAL = New Global.System.Data.DataColumn("DIST_MATERIAL", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDIST_MATERIAL)
            Me.columnDIST_LABOR = New Global.System.Data.DataColumn("DIST_LABOR", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDIST_LABOR)
            Me.columnDIST_BURDEN = New Global.System.Data.DataColumn("DIST_BURDEN", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDIST_BURDEN)
            Me.columnDIST_SERVICE = New Global.System.Data.DataColumn("DIST_SERVICE", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDIST_SERVICE)
            Me.columnDIST_COST.ReadOnly = true
            Me.columnDIST_MATERIAL.ReadOnly = true
            Me.columnDIST_LABOR.ReadOnly = true
            Me.columnDIST_BURDEN.ReadOnly = true
            Me.columnDIST_SERVICE.ReadOnly = true
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function NewSHIPMENT_DETAILRow() As SHIPMENT_DETAILRow
            Return CType(Me.NewRow,SHIPMENT_DETAILRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New SHIPMENT_DETAILRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(SHIPMENT_DETAILRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.SHIPMENT_DETAILRowChangedEvent) Is Nothing) Then
                RaiseEvent SHIPMENT_DETAILRowChanged(Me, New SHIPMENT_DETAILRowChangeEvent(CType(e.Row,SHIPMENT_DETAILRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.SHIPMENT_DETAILRowChangingEvent) Is Nothing) Then
                RaiseEvent SHIPMENT_DETAILRowChanging(Me, New SHIPMENT_DETAILRowChangeEvent(CType(e.Row,SHIPMENT_DETAILRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.SHIPMENT_DETAILRowDeletedEvent) Is Nothing) Then
                RaiseEvent SHIPMENT_DETAILRowDeleted(Me, New SHIPMENT_DETAILRowChangeEvent(CType(e.Row,SHIPMENT_DETAILRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.SHIPMENT_DETAILRowDeletingEvent) Is Nothing) Then
                RaiseEvent SHIPMENT_DETAILRowDeleting(Me, New SHIPMENT_DETAILRowChangeEvent(CType(e.Row,SHIPMENT_DETAILRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub RemoveSHIPMENT_DETAILRow(ByVal row As SHIPMENT_DETAILRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As DsGP = New DsGP()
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
            attribute2.FixedValue = "SHIPMENT_DETAILDataTable"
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
    Partial Public Class GP_2DataTable
        Inherits Global.System.Data.TypedTableBase(Of GP_2Row)
        
        Private columnSITE_ID As Global.System.Data.DataColumn
        
        Private columnINV_POSTING_DATE As Global.System.Data.DataColumn
        
        Private columnINV_LN_QTY As Global.System.Data.DataColumn
        
        Private columnCOL_PART_ID As Global.System.Data.DataColumn
        
        Private columnCOL_MISC_REFERENCE As Global.System.Data.DataColumn
        
        Private columnCOL_PRODUCT_CODE As Global.System.Data.DataColumn
        
        Private columnCOL_COMMODITY_CODE As Global.System.Data.DataColumn
        
        Private columnCUST_ORDER_ID As Global.System.Data.DataColumn
        
        Private columnCUST_ORDER_LINE_NO As Global.System.Data.DataColumn
        
        Private columnCUSTOMER_ID As Global.System.Data.DataColumn
        
        Private columnCUST_NAME As Global.System.Data.DataColumn
        
        Private columnCO_SALESREP_ID As Global.System.Data.DataColumn
        
        Private columnINV_REFERENCE As Global.System.Data.DataColumn
        
        Private columnINV_LN_AMNT As Global.System.Data.DataColumn
        
        Private columnBUY_RATE As Global.System.Data.DataColumn
        
        Private columnFX_FOR_REPORTING_CURR As Global.System.Data.DataColumn
        
        Private columnINV_LN_AMNT_SELECTED_CUR As Global.System.Data.DataColumn
        
        Private columnINV_CURR As Global.System.Data.DataColumn
        
        Private columnWAREHOUSE_ID As Global.System.Data.DataColumn
        
        Private columnCUST_ORDER_LINE_ROWID As Global.System.Data.DataColumn
        
        Private columnINVOICE_ID As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "GP_2"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New(ByVal initExpressions As Boolean)
            MyBase.New
            Me.TableName = "GP_2"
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
        Public ReadOnly Property SITE_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSITE_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property INV_POSTING_DATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnINV_POSTING_DATE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property INV_LN_QTYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnINV_LN_QTY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property COL_PART_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCOL_PART_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property COL_MISC_REFERENCEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCOL_MISC_REFERENCE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property COL_PRODUCT_CODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCOL_PRODUCT_CODE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property COL_COMMODITY_CODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCOL_COMMODITY_CODE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property CUST_ORDER_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCUST_ORDER_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property CUST_ORDER_LINE_NOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCUST_ORDER_LINE_NO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property CUSTOMER_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCUSTOMER_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property CUST_NAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCUST_NAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property CO_SALESREP_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCO_SALESREP_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property INV_REFERENCEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnINV_REFERENCE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property INV_LN_AMNTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnINV_LN_AMNT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property BUY_RATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBUY_RATE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property FX_FOR_REPORTING_CURRColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFX_FOR_REPORTING_CURR
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property INV_LN_AMNT_SELECTED_CURColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnINV_LN_AMNT_SELECTED_CUR
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property INV_CURRColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnINV_CURR
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property WAREHOUSE_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWAREHOUSE_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property CUST_ORDER_LINE_ROWIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCUST_ORDER_LINE_ROWID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property INVOICE_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnINVOICE_ID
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As GP_2Row
            Get
                Return CType(Me.Rows(index),GP_2Row)
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event GP_2RowChanging As GP_2RowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event GP_2RowChanged As GP_2RowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event GP_2RowDeleting As GP_2RowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event GP_2RowDeleted As GP_2RowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Sub AddGP_2Row(ByVal row As GP_2Row)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Function AddGP_2Row(ByVal SITE_ID As String, ByVal INV_POSTING_DATE As Date, ByVal INV_LN_QTY As Decimal, ByVal COL_PART_ID As String, ByVal COL_MISC_REFERENCE As String, ByVal COL_PRODUCT_CODE As String, ByVal COL_COMMODITY_CODE As String, ByVal CUST_ORDER_ID As String, ByVal CUST_ORDER_LINE_NO As Short, ByVal CUSTOMER_ID As String, ByVal CUST_NAME As String, ByVal CO_SALESREP_ID As String, ByVal INV_REFERENCE As String, ByVal INV_LN_AMNT As Decimal, ByVal BUY_RATE As Decimal, ByVal FX_FOR_REPORTING_CURR As Decimal, ByVal INV_LN_AMNT_SELECTED_CUR As Decimal, ByVal INV_CURR As String, ByVal WAREHOUSE_ID As String, ByVal CUST_ORDER_LINE_ROWID As Integer, ByVal INVOICE_ID As String) As GP_2Row
            Dim rowGP_2Row As GP_2Row = CType(Me.NewRow,GP_2Row)
            Dim columnValuesArray() As Object = New Object() {SITE_ID, INV_POSTING_DATE, INV_LN_QTY, COL_PART_ID, COL_MISC_REFERENCE, COL_PRODUCT_CODE, COL_COMMODITY_CODE, CUST_ORDER_ID, CUST_ORDER_LINE_NO, CUSTOMER_ID, CUST_NAME, CO_SALESREP_ID, INV_REFERENCE, INV_LN_AMNT, BUY_RATE, FX_FOR_REPORTING_CURR, INV_LN_AMNT_SELECTED_CUR, INV_CURR, WAREHOUSE_ID, CUST_ORDER_LINE_ROWID, INVOICE_ID}
            rowGP_2Row.ItemArray = columnValuesArray
            Me.Rows.Add(rowGP_2Row)
            Return rowGP_2Row
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Function AddGP_2Row(ByVal SITE_ID As String, ByVal INV_POSTING_DATE As Date, ByVal INV_LN_QTY As Decimal, ByVal COL_PART_ID As String, ByVal COL_MISC_REFERENCE As String, ByVal COL_PRODUCT_CODE As String, ByVal COL_COMMODITY_CODE As String, ByVal CUST_ORDER_ID As String, ByVal CUST_ORDER_LINE_NO As Short, ByVal CUSTOMER_ID As String, ByVal CUST_NAME As String, ByVal CO_SALESREP_ID As String, ByVal INV_REFERENCE As String, ByVal INV_LN_AMNT As Decimal, ByVal BUY_RATE As Decimal, ByVal FX_FOR_REPORTING_CURR As Decimal, ByVal INV_CURR As String, ByVal WAREHOUSE_ID As String, ByVal CUST_ORDER_LINE_ROWID As Integer, ByVal INVOICE_ID As String) As GP_2Row
            Dim rowGP_2Row As GP_2Row = CType(Me.NewRow,GP_2Row)
            Dim columnValuesArray() As Object = New Object() {SITE_ID, INV_POSTING_DATE, INV_LN_QTY, COL_PART_ID, COL_MISC_REFERENCE, COL_PRODUCT_CODE, COL_COMMODITY_CODE, CUST_ORDER_ID, CUST_ORDER_LINE_NO, CUSTOMER_ID, CUST_NAME, CO_SALESREP_ID, INV_REFERENCE, INV_LN_AMNT, BUY_RATE, FX_FOR_REPORTING_CURR, Nothing, INV_CURR, WAREHOUSE_ID, CUST_ORDER_LINE_ROWID, INVOICE_ID}
            rowGP_2Row.ItemArray = columnValuesArray
            Me.Rows.Add(rowGP_2Row)
            Return rowGP_2Row
        End Function
        
    End Class
    
End Class
