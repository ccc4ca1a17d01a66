Option Strict Off
Option Explicit On

Partial Public Class Ds
    Inherits Global.System.Data.DataSet
    
    Partial Public Class DUNNING_LETTERSDataTable
        Inherits Global.System.Data.TypedTableBase(Of DUNNING_LETTERSRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Function AddDUNNING_LETTERSRow(ByVal SITE_ID As String, ByVal CUSTOMER_ID As String, ByVal CUST_NAME As String, ByVal CURRENCY_ID As String, ByVal TERMS_NET_TYPE As String, ByVal TERMS_NET_DAYS As Short, ByVal TERMS_DESCRIPTION As String, ByVal TotalInvoicesOverdue As Short, ByVal TotalAmountOverdue As Decimal, ByVal MinNumberOfDaysOverdue As Integer, ByVal MaxNumberOfDaysOverdue As Integer, ByVal AvgNumberOfDaysOverdue As Integer, ByVal TotalNumberOfDaysOverdue As Integer, ByVal RdlSubfolder As String, ByVal LastSent As Date, ByVal emailAddress As String, ByVal Flag As Boolean) As DUNNING_LETTERSRow
            Dim rowDUNNING_LETTERSRow As DUNNING_LETTERSRow = CType(Me.NewRow,DUNNING_LETTERSRow)
            Dim columnValuesArray() As Object = New Object() {SITE_ID, CUSTOMER_ID, CUST_NAME, CURRENCY_ID, TERMS_NET_TYPE, TERMS_NET_DAYS, TERMS_DESCRIPTION, TotalInvoicesOverdue, TotalAmountOverdue, MinNumberOfDaysOverdue, MaxNumberOfDaysOverdue, AvgNumberOfDaysOverdue, TotalNumberOfDaysOverdue, RdlSubfolder, LastSent, emailAddress, Flag}
            rowDUNNING_LETTERSRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowDUNNING_LETTERSRow)
            Return rowDUNNING_LETTERSRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function FindByCUSTOMER_ID(ByVal CUSTOMER_ID As String) As DUNNING_LETTERSRow
            Return CType(Me.Rows.Find(New Object() {CUSTOMER_ID}),DUNNING_LETTERSRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As DUNNING_LETTERSDataTable = CType(MyBase.Clone,DUNNING_LETTERSDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New DUNNING_LETTERSDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnSITE_ID = MyBase.Columns("SITE_ID")
            Me.columnCUSTOMER_ID = MyBase.Columns("CUSTOMER_ID")
            Me.columnCUST_NAME = MyBase.Columns("CUST_NAME")
            Me.columnCURRENCY_ID = MyBase.Columns("CURRENCY_ID")
            Me.columnTERMS_NET_TYPE = MyBase.Columns("TERMS_NET_TYPE")
            Me.columnTERMS_NET_DAYS = MyBase.Columns("TERMS_NET_DAYS")
            Me.columnTERMS_DESCRIPTION = MyBase.Columns("TERMS_DESCRIPTION")
            Me.columnTotalInvoicesOverdue = MyBase.Columns("TotalInvoicesOverdue")
            Me.columnTotalAmountOverdue = MyBase.Columns("TotalAmountOverdue")
            Me.columnMinNumberOfDaysOverdue = MyBase.Columns("MinNumberOfDaysOverdue")
            Me.columnMaxNumberOfDaysOverdue = MyBase.Columns("MaxNumberOfDaysOverdue")
            Me.columnAvgNumberOfDaysOverdue = MyBase.Columns("AvgNumberOfDaysOverdue")
            Me.columnTotalNumberOfDaysOverdue = MyBase.Columns("TotalNumberOfDaysOverdue")
            Me.columnRdlSubfolder = MyBase.Columns("RdlSubfolder")
            Me.columnLastSent = MyBase.Columns("LastSent")
            Me.columnemailAddress = MyBase.Columns("emailAddress")
            Me.columnFlag = MyBase.Columns("Flag")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Private Sub InitClass()
            Me.columnSITE_ID = New Global.System.Data.DataColumn("SITE_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSITE_ID)
            Me.columnCUSTOMER_ID = New Global.System.Data.DataColumn("CUSTOMER_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCUSTOMER_ID)
            Me.columnCUST_NAME = New Global.System.Data.DataColumn("CUST_NAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCUST_NAME)
            Me.columnCURRENCY_ID = New Global.System.Data.DataColumn("CURRENCY_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCURRENCY_ID)
            Me.columnTERMS_NET_TYPE = New Global.System.Data.DataColumn("TERMS_NET_TYPE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTERMS_NET_TYPE)
            Me.columnTERMS_NET_DAYS = New Global.System.Data.DataColumn("TERMS_NET_DAYS", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTERMS_NET_DAYS)
            Me.columnTERMS_DESCRIPTION = New Global.System.Data.DataColumn("TERMS_DESCRIPTION", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTERMS_DESCRIPTION)
            Me.columnTotalInvoicesOverdue = New Global.System.Data.DataColumn("TotalInvoicesOverdue", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTotalInvoicesOverdue)
            Me.columnTotalAmountOverdue = New Global.System.Data.DataColumn("TotalAmountOverdue", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTotalAmountOverdue)
            Me.columnMinNumberOfDaysOverdue = New Global.System.Data.DataColumn("MinNumberOfDaysOverdue", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMinNumberOfDaysOverdue)
            Me.columnMaxNumberOfDaysOverdue = New Global.System.Data.DataColumn("MaxNumberOfDaysOverdue", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMaxNumberOfDaysOverdue)
            Me.columnAvgNumberOfDaysOverdue = New Global.System.Data.DataColumn("AvgNumberOfDaysOverdue", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAvgNumberOfDaysOverdue)
            Me.columnTotalNumberOfDaysOverdue = New Global.System.Data.DataColumn("TotalNumberOfDaysOverdue", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTotalNumberOfDaysOverdue)
            Me.columnRdlSubfolder = New Global.System.Data.DataColumn("RdlSubfolder", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRdlSubfolder)
            Me.columnLastSent = New Global.System.Data.DataColumn("LastSent", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLastSent)
            Me.columnemailAddress = New Global.System.Data.DataColumn("emailAddress", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnemailAddress)
            Me.columnFlag = New Global.System.Data.DataColumn("Flag", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFlag)
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.columnCUSTOMER_ID}, true))
            Me.columnCUSTOMER_ID.AllowDBNull = false
            Me.columnCUSTOMER_ID.Unique = true
            Me.columnCUSTOMER_ID.Caption = "Customer Id"
            Me.columnCUSTOMER_ID.MaxLength = 15
            Me.columnCUST_NAME.Caption = "Customer Name"
            Me.columnCUST_NAME.MaxLength = 50
            Me.columnCURRENCY_ID.Caption = "Currency Id"
            Me.columnCURRENCY_ID.MaxLength = 30
            Me.columnTERMS_NET_TYPE.Caption = "Country"
            Me.columnTERMS_NET_TYPE.MaxLength = 50
            Me.columnemailAddress.Caption = "Email Address"
            Me.columnFlag.DefaultValue = CType(false,Boolean)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function NewDUNNING_LETTERSRow() As DUNNING_LETTERSRow
            Return CType(Me.NewRow,DUNNING_LETTERSRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New DUNNING_LETTERSRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(DUNNING_LETTERSRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.DUNNING_LETTERSRowChangedEvent) Is Nothing) Then
                RaiseEvent DUNNING_LETTERSRowChanged(Me, New DUNNING_LETTERSRowChangeEvent(CType(e.Row,DUNNING_LETTERSRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.DUNNING_LETTERSRowChangingEvent) Is Nothing) Then
                RaiseEvent DUNNING_LETTERSRowChanging(Me, New DUNNING_LETTERSRowChangeEvent(CType(e.Row,DUNNING_LETTERSRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.DUNNING_LETTERSRowDeletedEvent) Is Nothing) Then
                RaiseEvent DUNNING_LETTERSRowDeleted(Me, New DUNNING_LETTERSRowChangeEvent(CType(e.Row,DUNNING_LETTERSRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.DUNNING_LETTERSRowDeletingEvent) Is Nothing) Then
                RaiseEvent DUNNING_LETTERSRowDeleting(Me, New DUNNING_LETTERSRowChangeEvent(CType(e.Row,DUNNING_LETTERSRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub RemoveDUNNING_LETTERSRow(ByVal row As DUNNING_LETTERSRow)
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
            attribute2.FixedValue = "DUNNING_LETTERSDataTable"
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
    Partial Public Class PICKLISTSDataTable
        Inherits Global.System.Data.TypedTableBase(Of PICKLISTSRow)
        
        Private columnSITE_ID As Global.System.Data.DataColumn
        
        Private columnWAREHOUSE_ID As Global.System.Data.DataColumn
        
        Private columnCUSTOMER_ID As Global.System.Data.DataColumn
        
        Private columnCUST_NAME As Global.System.Data.DataColumn
        
        Private columnCO_ID As Global.System.Data.DataColumn
        
        Private columnCUSTOMER_PO_REF As Global.System.Data.DataColumn
        
        Private columnSHIP_VIA As Global.System.Data.DataColumn
        
        Private columnTERRITORY As Global.System.Data.DataColumn
        
        Private columnFREE_ON_BOARD As Global.System.Data.DataColumn
        
        Private columnENTERED_BY As Global.System.Data.DataColumn
        
        Private columnSALESREP_ID As Global.System.Data.DataColumn
        
        Private columnORDER_DATE As Global.System.Data.DataColumn
        
        Private columnDESIRED_SHIP_DATE As Global.System.Data.DataColumn
        
        Private columnSTATUS As Global.System.Data.DataColumn
        
        Private columnTOTAL_AMT_ORDERED As Global.System.Data.DataColumn
        
        Private columnTOTAL_AMT_SHIPPED As Global.System.Data.DataColumn
        
        Private columnTotalRemainingLines As Global.System.Data.DataColumn
        
        Private columnLAST_SHIPPED_DATE As Global.System.Data.DataColumn
        
        Private columnCURRENCY_ID As Global.System.Data.DataColumn
        
        Private columnCUST_ORD_PRINTED_DATE As Global.System.Data.DataColumn
        
        Private columnPRINTED_DATE As Global.System.Data.DataColumn
        
        Private columnCARRIER_ID As Global.System.Data.DataColumn
        
        Private columnRdlSubfolder As Global.System.Data.DataColumn
        
        Private columnPrinter As Global.System.Data.DataColumn
        
        Private columnCREATE_DATE As Global.System.Data.DataColumn
        
        Private columnFlag As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "PICKLISTS"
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
        Public ReadOnly Property WAREHOUSE_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWAREHOUSE_ID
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
        Public ReadOnly Property CO_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCO_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property CUSTOMER_PO_REFColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCUSTOMER_PO_REF
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property SHIP_VIAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSHIP_VIA
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property TERRITORYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTERRITORY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property FREE_ON_BOARDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFREE_ON_BOARD
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ENTERED_BYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnENTERED_BY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property SALESREP_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSALESREP_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ORDER_DATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnORDER_DATE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property DESIRED_SHIP_DATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDESIRED_SHIP_DATE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property STATUSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTATUS
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property TOTAL_AMT_ORDEREDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTOTAL_AMT_ORDERED
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property TOTAL_AMT_SHIPPEDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTOTAL_AMT_SHIPPED
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property TotalRemainingLinesColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTotalRemainingLines
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property LAST_SHIPPED_DATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLAST_SHIPPED_DATE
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
        Public ReadOnly Property CUST_ORD_PRINTED_DATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCUST_ORD_PRINTED_DATE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property PRINTED_DATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRINTED_DATE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property CARRIER_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCARRIER_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property RdlSubfolderColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRdlSubfolder
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property PrinterColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPrinter
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property CREATE_DATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCREATE_DATE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property FlagColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFlag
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As PICKLISTSRow
            Get
                Return CType(Me.Rows(index),PICKLISTSRow)
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event PICKLISTSRowChanging As PICKLISTSRowChangeEventHandler
        
    End Class
    
End Class
