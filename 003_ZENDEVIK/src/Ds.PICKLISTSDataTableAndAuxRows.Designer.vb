Option Strict Off
Option Explicit On

Partial Public Class Ds
    Inherits Global.System.Data.DataSet
    
    Partial Public Class PICKLISTSDataTable
        Inherits Global.System.Data.TypedTableBase(Of PICKLISTSRow)
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event PICKLISTSRowChanged As PICKLISTSRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event PICKLISTSRowDeleting As PICKLISTSRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event PICKLISTSRowDeleted As PICKLISTSRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Sub AddPICKLISTSRow(ByVal row As PICKLISTSRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Function AddPICKLISTSRow( _
                    ByVal SITE_ID As String,  _
                    ByVal WAREHOUSE_ID As String,  _
                    ByVal CUSTOMER_ID As String,  _
                    ByVal CUST_NAME As String,  _
                    ByVal CO_ID As String,  _
                    ByVal CUSTOMER_PO_REF As String,  _
                    ByVal SHIP_VIA As String,  _
                    ByVal TERRITORY As String,  _
                    ByVal FREE_ON_BOARD As String,  _
                    ByVal ENTERED_BY As String,  _
                    ByVal SALESREP_ID As String,  _
                    ByVal ORDER_DATE As Date,  _
                    ByVal DESIRED_SHIP_DATE As Date,  _
                    ByVal STATUS As String,  _
                    ByVal TOTAL_AMT_ORDERED As Decimal,  _
                    ByVal TOTAL_AMT_SHIPPED As Decimal,  _
                    ByVal TotalRemainingLines As Integer,  _
                    ByVal LAST_SHIPPED_DATE As Date,  _
                    ByVal CURRENCY_ID As String,  _
                    ByVal CUST_ORD_PRINTED_DATE As Date,  _
                    ByVal PRINTED_DATE As Date,  _
                    ByVal CARRIER_ID As String,  _
                    ByVal RdlSubfolder As String,  _
                    ByVal Printer As String,  _
                    ByVal CREATE_DATE As Date,  _
                    ByVal Flag As Boolean) As PICKLISTSRow
            Dim rowPICKLISTSRow As PICKLISTSRow = CType(Me.NewRow,PICKLISTSRow)
            Dim columnValuesArray() As Object = New Object() {SITE_ID, WAREHOUSE_ID, CUSTOMER_ID, CUST_NAME, CO_ID, CUSTOMER_PO_REF, SHIP_VIA, TERRITORY, FREE_ON_BOARD, ENTERED_BY, SALESREP_ID, ORDER_DATE, DESIRED_SHIP_DATE, STATUS, TOTAL_AMT_ORDERED, TOTAL_AMT_SHIPPED, TotalRemainingLines, LAST_SHIPPED_DATE, CURRENCY_ID, CUST_ORD_PRINTED_DATE, PRINTED_DATE, CARRIER_ID, RdlSubfolder, Printer, CREATE_DATE, Flag}
            rowPICKLISTSRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowPICKLISTSRow)
            Return rowPICKLISTSRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function FindByCO_ID(ByVal CO_ID As String) As PICKLISTSRow
            Return CType(Me.Rows.Find(New Object() {CO_ID}),PICKLISTSRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As PICKLISTSDataTable = CType(MyBase.Clone,PICKLISTSDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New PICKLISTSDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnSITE_ID = MyBase.Columns("SITE_ID")
            Me.columnWAREHOUSE_ID = MyBase.Columns("WAREHOUSE_ID")
            Me.columnCUSTOMER_ID = MyBase.Columns("CUSTOMER_ID")
            Me.columnCUST_NAME = MyBase.Columns("CUST_NAME")
            Me.columnCO_ID = MyBase.Columns("CO_ID")
            Me.columnCUSTOMER_PO_REF = MyBase.Columns("CUSTOMER_PO_REF")
            Me.columnSHIP_VIA = MyBase.Columns("SHIP_VIA")
            Me.columnTERRITORY = MyBase.Columns("TERRITORY")
            Me.columnFREE_ON_BOARD = MyBase.Columns("FREE_ON_BOARD")
            Me.columnENTERED_BY = MyBase.Columns("ENTERED_BY")
            Me.columnSALESREP_ID = MyBase.Columns("SALESREP_ID")
            Me.columnORDER_DATE = MyBase.Columns("ORDER_DATE")
            Me.columnDESIRED_SHIP_DATE = MyBase.Columns("DESIRED_SHIP_DATE")
            Me.columnSTATUS = MyBase.Columns("STATUS")
            Me.columnTOTAL_AMT_ORDERED = MyBase.Columns("TOTAL_AMT_ORDERED")
            Me.columnTOTAL_AMT_SHIPPED = MyBase.Columns("TOTAL_AMT_SHIPPED")
            Me.columnTotalRemainingLines = MyBase.Columns("TotalRemainingLines")
            Me.columnLAST_SHIPPED_DATE = MyBase.Columns("LAST_SHIPPED_DATE")
            Me.columnCURRENCY_ID = MyBase.Columns("CURRENCY_ID")
            Me.columnCUST_ORD_PRINTED_DATE = MyBase.Columns("CUST_ORD_PRINTED_DATE")
            Me.columnPRINTED_DATE = MyBase.Columns("PRINTED_DATE")
            Me.columnCARRIER_ID = MyBase.Columns("CARRIER_ID")
            Me.columnRdlSubfolder = MyBase.Columns("RdlSubfolder")
            Me.columnPrinter = MyBase.Columns("Printer")
            Me.columnCREATE_DATE = MyBase.Columns("CREATE_DATE")
            Me.columnFlag = MyBase.Columns("Flag")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Private Sub InitClass()
            Me.columnSITE_ID = New Global.System.Data.DataColumn("SITE_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSITE_ID)
            Me.columnWAREHOUSE_ID = New Global.System.Data.DataColumn("WAREHOUSE_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWAREHOUSE_ID)
            Me.columnCUSTOMER_ID = New Global.System.Data.DataColumn("CUSTOMER_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCUSTOMER_ID)
            Me.columnCUST_NAME = New Global.System.Data.DataColumn("CUST_NAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCUST_NAME)
            Me.columnCO_ID = New Global.System.Data.DataColumn("CO_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCO_ID)
            Me.columnCUSTOMER_PO_REF = New Global.System.Data.DataColumn("CUSTOMER_PO_REF", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCUSTOMER_PO_REF)
            Me.columnSHIP_VIA = New Global.System.Data.DataColumn("SHIP_VIA", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSHIP_VIA)
            Me.columnTERRITORY = New Global.System.Data.DataColumn("TERRITORY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTERRITORY)
            Me.columnFREE_ON_BOARD = New Global.System.Data.DataColumn("FREE_ON_BOARD", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFREE_ON_BOARD)
            Me.columnENTERED_BY = New Global.System.Data.DataColumn("ENTERED_BY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnENTERED_BY)
            Me.columnSALESREP_ID = New Global.System.Data.DataColumn("SALESREP_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSALESREP_ID)
            Me.columnORDER_DATE = New Global.System.Data.DataColumn("ORDER_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnORDER_DATE)
            Me.columnDESIRED_SHIP_DATE = New Global.System.Data.DataColumn("DESIRED_SHIP_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDESIRED_SHIP_DATE)
            Me.columnSTATUS = New Global.System.Data.DataColumn("STATUS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTATUS)
            Me.columnTOTAL_AMT_ORDERED = New Global.System.Data.DataColumn("TOTAL_AMT_ORDERED", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTOTAL_AMT_ORDERED)
            Me.columnTOTAL_AMT_SHIPPED = New Global.System.Data.DataColumn("TOTAL_AMT_SHIPPED", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTOTAL_AMT_SHIPPED)
            Me.columnTotalRemainingLines = New Global.System.Data.DataColumn("TotalRemainingLines", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTotalRemainingLines)
            Me.columnLAST_SHIPPED_DATE = New Global.System.Data.DataColumn("LAST_SHIPPED_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLAST_SHIPPED_DATE)
            Me.columnCURRENCY_ID = New Global.System.Data.DataColumn("CURRENCY_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCURRENCY_ID)
            Me.columnCUST_ORD_PRINTED_DATE = New Global.System.Data.DataColumn("CUST_ORD_PRINTED_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCUST_ORD_PRINTED_DATE)
            Me.columnPRINTED_DATE = New Global.System.Data.DataColumn("PRINTED_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPRINTED_DATE)
            Me.columnCARRIER_ID = New Global.System.Data.DataColumn("CARRIER_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCARRIER_ID)
            Me.columnRdlSubfolder = New Global.System.Data.DataColumn("RdlSubfolder", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRdlSubfolder)
            Me.columnPrinter = New Global.System.Data.DataColumn("Printer", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPrinter)
            Me.columnCREATE_DATE = New Global.System.Data.DataColumn("CREATE_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCREATE_DATE)
            Me.columnFlag = New Global.System.Data.DataColumn("Flag", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFlag)
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.columnCO_ID}, true))
            Me.columnSITE_ID.AllowDBNull = false
            Me.columnSITE_ID.MaxLength = 15
            Me.columnWAREHOUSE_ID.MaxLength = 15
            Me.columnCUSTOMER_ID.AllowDBNull = false
            Me.columnCUSTOMER_ID.MaxLength = 15
            Me.columnCUST_NAME.MaxLength = 50
            Me.columnCO_ID.AllowDBNull = false
            Me.columnCO_ID.Unique = true
            Me.columnCO_ID.MaxLength = 15
            Me.columnCUSTOMER_PO_REF.[ReadOnly] = true
            Me.columnCUSTOMER_PO_REF.MaxLength = 40
            Me.columnSHIP_VIA.MaxLength = 40
            Me.columnTERRITORY.MaxLength = 15
            Me.columnFREE_ON_BOARD.Caption = "FOB"
            Me.columnSALESREP_ID.MaxLength = 15
            Me.columnORDER_DATE.AllowDBNull = false
            Me.columnSTATUS.AllowDBNull = false
            Me.columnSTATUS.MaxLength = 1
            Me.columnTOTAL_AMT_ORDERED.AllowDBNull = false
            Me.columnTOTAL_AMT_SHIPPED.AllowDBNull = false
            Me.columnCURRENCY_ID.AllowDBNull = false
            Me.columnCURRENCY_ID.MaxLength = 15
            Me.columnCARRIER_ID.MaxLength = 15
            Me.columnCREATE_DATE.AllowDBNull = false
            Me.columnFlag.DefaultValue = false
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function NewPICKLISTSRow() As PICKLISTSRow
            Return CType(Me.NewRow,PICKLISTSRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New PICKLISTSRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(PICKLISTSRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.PICKLISTSRowChangedEvent) Is Nothing) Then
                RaiseEvent PICKLISTSRowChanged(Me, New PICKLISTSRowChangeEvent(CType(e.Row,PICKLISTSRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.PICKLISTSRowChangingEvent) Is Nothing) Then
                RaiseEvent PICKLISTSRowChanging(Me, New PICKLISTSRowChangeEvent(CType(e.Row,PICKLISTSRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.PICKLISTSRowDeletedEvent) Is Nothing) Then
                RaiseEvent PICKLISTSRowDeleted(Me, New PICKLISTSRowChangeEvent(CType(e.Row,PICKLISTSRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.PICKLISTSRowDeletingEvent) Is Nothing) Then
                RaiseEvent PICKLISTSRowDeleting(Me, New PICKLISTSRowChangeEvent(CType(e.Row,PICKLISTSRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub RemovePICKLISTSRow(ByVal row As PICKLISTSRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As Ds = New Ds()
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
            attribute2.FixedValue = "PICKLISTSDataTable"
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
    Public Class RECEIVABLE_aux_update_printedRow
        Inherits Global.System.Data.DataRow
        
        Private tableRECEIVABLE_aux_update_printed As RECEIVABLE_aux_update_printedDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableRECEIVABLE_aux_update_printed = CType(Me.Table,RECEIVABLE_aux_update_printedDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property INVOICE_ID() As String
            Get
                Return CType(Me(Me.tableRECEIVABLE_aux_update_printed.INVOICE_IDColumn),String)
            End Get
            Set
                Me(Me.tableRECEIVABLE_aux_update_printed.INVOICE_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PRINTED_DATE() As Date
            Get
                Try 
                    Return CType(Me(Me.tableRECEIVABLE_aux_update_printed.PRINTED_DATEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRINTED_DATE' in table 'RECEIVABLE_aux_update_printed' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableRECEIVABLE_aux_update_printed.PRINTED_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsPRINTED_DATENull() As Boolean
            Return Me.IsNull(Me.tableRECEIVABLE_aux_update_printed.PRINTED_DATEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetPRINTED_DATENull()
            Me(Me.tableRECEIVABLE_aux_update_printed.PRINTED_DATEColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Public Class RECEIVABLE_auxRow
        Inherits Global.System.Data.DataRow
        
        Private tableRECEIVABLE_aux As RECEIVABLE_auxDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableRECEIVABLE_aux = CType(Me.Table,RECEIVABLE_auxDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property INVOICE_ID() As String
            Get
                Return CType(Me(Me.tableRECEIVABLE_aux.INVOICE_IDColumn),String)
            End Get
            Set
                Me(Me.tableRECEIVABLE_aux.INVOICE_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property USER_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableRECEIVABLE_aux.USER_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'USER_ID' in table 'RECEIVABLE_aux' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRECEIVABLE_aux.USER_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsUSER_IDNull() As Boolean
            Return Me.IsNull(Me.tableRECEIVABLE_aux.USER_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetUSER_IDNull()
            Me(Me.tableRECEIVABLE_aux.USER_IDColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class Aux_for_EmailsRow
        Inherits Global.System.Data.DataRow
        
        Private tableAux_for_Emails As Aux_for_EmailsDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableAux_for_Emails = CType(Me.Table,Aux_for_EmailsDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CUSTOMER_ID() As String
            Get
                Return CType(Me(Me.tableAux_for_Emails.CUSTOMER_IDColumn),String)
            End Get
            Set
                Me(Me.tableAux_for_Emails.CUSTOMER_IDColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
