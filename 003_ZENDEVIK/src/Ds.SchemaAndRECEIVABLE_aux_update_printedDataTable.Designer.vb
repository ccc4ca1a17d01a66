Option Strict Off
Option Explicit On

Partial Public Class Ds
    Inherits Global.System.Data.DataSet
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
	        Me.tableRECEIVABLE_aux_update_printed = CType(MyBase.Tables("RECEIVABLE_aux_update_printed"),RECEIVABLE_aux_update_printedDataTable)
        If (initTable = true) Then
            If (Not (Me.tableRECEIVABLE_aux_update_printed) Is Nothing) Then
                Me.tableRECEIVABLE_aux_update_printed.InitVars
            End If
        End If
	        Me.tableRECEIVABLE_aux = CType(MyBase.Tables("RECEIVABLE_aux"),RECEIVABLE_auxDataTable)
        If (initTable = true) Then
            If (Not (Me.tableRECEIVABLE_aux) Is Nothing) Then
                Me.tableRECEIVABLE_aux.InitVars
            End If
        End If
	        Me.tableAux_for_Emails = CType(MyBase.Tables("Aux_for_Emails"),Aux_for_EmailsDataTable)
        If (initTable = true) Then
            If (Not (Me.tableAux_for_Emails) Is Nothing) Then
                Me.tableAux_for_Emails.InitVars
            End If
        End If
	        Me.tableAux_for_Emails652 = CType(MyBase.Tables("Aux_for_Emails652"),Aux_for_Emails652DataTable)
        If (initTable = true) Then
            If (Not (Me.tableAux_for_Emails652) Is Nothing) Then
                Me.tableAux_for_Emails652.InitVars
            End If
        End If
	        Me.tablePACKLISTS_FOR_REFER = CType(MyBase.Tables("PACKLISTS_FOR_REFER"),PACKLISTS_FOR_REFERDataTable)
        If (initTable = true) Then
            If (Not (Me.tablePACKLISTS_FOR_REFER) Is Nothing) Then
                Me.tablePACKLISTS_FOR_REFER.InitVars
            End If
        End If
	        Me.tableBANK_ACCOUNT = CType(MyBase.Tables("BANK_ACCOUNT"),BANK_ACCOUNTDataTable)
        If (initTable = true) Then
            If (Not (Me.tableBANK_ACCOUNT) Is Nothing) Then
                Me.tableBANK_ACCOUNT.InitVars
            End If
        End If
	        Me.tableCUST_ORDER_FOR_REFER = CType(MyBase.Tables("CUST_ORDER_FOR_REFER"),CUST_ORDER_FOR_REFERDataTable)
        If (initTable = true) Then
            If (Not (Me.tableCUST_ORDER_FOR_REFER) Is Nothing) Then
                Me.tableCUST_ORDER_FOR_REFER.InitVars
            End If
        End If
	        Me.tableRECEIVABLE = CType(MyBase.Tables("RECEIVABLE"),RECEIVABLEDataTable)
        If (initTable = true) Then
            If (Not (Me.tableRECEIVABLE) Is Nothing) Then
                Me.tableRECEIVABLE.InitVars
            End If
        End If
	        Me.tablePACKLISTS = CType(MyBase.Tables("PACKLISTS"),PACKLISTSDataTable)
        If (initTable = true) Then
            If (Not (Me.tablePACKLISTS) Is Nothing) Then
                Me.tablePACKLISTS.InitVars
            End If
        End If
	        Me.tablePURCHASE_ORDERS = CType(MyBase.Tables("PURCHASE_ORDERS"),PURCHASE_ORDERSDataTable)
        If (initTable = true) Then
            If (Not (Me.tablePURCHASE_ORDERS) Is Nothing) Then
                Me.tablePURCHASE_ORDERS.InitVars
            End If
        End If
	        Me.tableVENDOR = CType(MyBase.Tables("VENDOR"),VENDORDataTable)
        If (initTable = true) Then
            If (Not (Me.tableVENDOR) Is Nothing) Then
                Me.tableVENDOR.InitVars
            End If
        End If
	        Me.tableCUSTOMER = CType(MyBase.Tables("CUSTOMER"),CUSTOMERDataTable)
        If (initTable = true) Then
            If (Not (Me.tableCUSTOMER) Is Nothing) Then
                Me.tableCUSTOMER.InitVars
            End If
        End If
	        Me.tableCUSTOMER_ORDERS = CType(MyBase.Tables("CUSTOMER_ORDERS"),CUSTOMER_ORDERSDataTable)
        If (initTable = true) Then
            If (Not (Me.tableCUSTOMER_ORDERS) Is Nothing) Then
                Me.tableCUSTOMER_ORDERS.InitVars
            End If
        End If
	        Me.tableQUOTE = CType(MyBase.Tables("QUOTE"),QUOTEDataTable)
        If (initTable = true) Then
            If (Not (Me.tableQUOTE) Is Nothing) Then
                Me.tableQUOTE.InitVars
            End If
        End If
	        Me.tableCUST_STATEMENT = CType(MyBase.Tables("CUST_STATEMENT"),CUST_STATEMENTDataTable)
        If (initTable = true) Then
            If (Not (Me.tableCUST_STATEMENT) Is Nothing) Then
                Me.tableCUST_STATEMENT.InitVars
            End If
        End If
	        Me.tablePAYMENTS = CType(MyBase.Tables("PAYMENTS"),PAYMENTSDataTable)
        If (initTable = true) Then
            If (Not (Me.tablePAYMENTS) Is Nothing) Then
                Me.tablePAYMENTS.InitVars
            End If
        End If
	        Me.tableVENDOR_SUMMARY = CType(MyBase.Tables("VENDOR_SUMMARY"),VENDOR_SUMMARYDataTable)
        If (initTable = true) Then
            If (Not (Me.tableVENDOR_SUMMARY) Is Nothing) Then
                Me.tableVENDOR_SUMMARY.InitVars
            End If
        End If
	        Me.tableCUSTOMER_SUMMARY = CType(MyBase.Tables("CUSTOMER_SUMMARY"),CUSTOMER_SUMMARYDataTable)
        If (initTable = true) Then
            If (Not (Me.tableCUSTOMER_SUMMARY) Is Nothing) Then
                Me.tableCUSTOMER_SUMMARY.InitVars
            End If
        End If
	        Me.tableRMA = CType(MyBase.Tables("RMA"),RMADataTable)
        If (initTable = true) Then
            If (Not (Me.tableRMA) Is Nothing) Then
                Me.tableRMA.InitVars
            End If
        End If
	        Me.tableDUNNING_LETTERS = CType(MyBase.Tables("DUNNING_LETTERS"),DUNNING_LETTERSDataTable)
        If (initTable = true) Then
            If (Not (Me.tableDUNNING_LETTERS) Is Nothing) Then
                Me.tableDUNNING_LETTERS.InitVars
            End If
        End If
	        Me.tablePICKLISTS = CType(MyBase.Tables("PICKLISTS"),PICKLISTSDataTable)
        If (initTable = true) Then
            If (Not (Me.tablePICKLISTS) Is Nothing) Then
                Me.tablePICKLISTS.InitVars
            End If
        End If
	    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Sub InitClass()
		Me.DataSetName = "Ds"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/Ds.xsd"
        Me.EnforceConstraints = true
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
	        Me.tableRECEIVABLE_aux_update_printed = New RECEIVABLE_aux_update_printedDataTable()
        MyBase.Tables.Add(Me.tableRECEIVABLE_aux_update_printed)
	        Me.tableRECEIVABLE_aux = New RECEIVABLE_auxDataTable()
        MyBase.Tables.Add(Me.tableRECEIVABLE_aux)
	        Me.tableAux_for_Emails = New Aux_for_EmailsDataTable()
        MyBase.Tables.Add(Me.tableAux_for_Emails)
	        Me.tableAux_for_Emails652 = New Aux_for_Emails652DataTable()
        MyBase.Tables.Add(Me.tableAux_for_Emails652)
	        Me.tablePACKLISTS_FOR_REFER = New PACKLISTS_FOR_REFERDataTable()
        MyBase.Tables.Add(Me.tablePACKLISTS_FOR_REFER)
	        Me.tableBANK_ACCOUNT = New BANK_ACCOUNTDataTable()
        MyBase.Tables.Add(Me.tableBANK_ACCOUNT)
	        Me.tableCUST_ORDER_FOR_REFER = New CUST_ORDER_FOR_REFERDataTable()
        MyBase.Tables.Add(Me.tableCUST_ORDER_FOR_REFER)
	        Me.tableRECEIVABLE = New RECEIVABLEDataTable()
        MyBase.Tables.Add(Me.tableRECEIVABLE)
	        Me.tablePACKLISTS = New PACKLISTSDataTable()
        MyBase.Tables.Add(Me.tablePACKLISTS)
	        Me.tablePURCHASE_ORDERS = New PURCHASE_ORDERSDataTable()
        MyBase.Tables.Add(Me.tablePURCHASE_ORDERS)
	        Me.tableVENDOR = New VENDORDataTable()
        MyBase.Tables.Add(Me.tableVENDOR)
	        Me.tableCUSTOMER = New CUSTOMERDataTable()
        MyBase.Tables.Add(Me.tableCUSTOMER)
	        Me.tableCUSTOMER_ORDERS = New CUSTOMER_ORDERSDataTable()
        MyBase.Tables.Add(Me.tableCUSTOMER_ORDERS)
	        Me.tableQUOTE = New QUOTEDataTable()
        MyBase.Tables.Add(Me.tableQUOTE)
	        Me.tableCUST_STATEMENT = New CUST_STATEMENTDataTable()
        MyBase.Tables.Add(Me.tableCUST_STATEMENT)
	        Me.tablePAYMENTS = New PAYMENTSDataTable()
        MyBase.Tables.Add(Me.tablePAYMENTS)
	        Me.tableVENDOR_SUMMARY = New VENDOR_SUMMARYDataTable()
        MyBase.Tables.Add(Me.tableVENDOR_SUMMARY)
	        Me.tableCUSTOMER_SUMMARY = New CUSTOMER_SUMMARYDataTable()
        MyBase.Tables.Add(Me.tableCUSTOMER_SUMMARY)
	        Me.tableRMA = New RMADataTable()
        MyBase.Tables.Add(Me.tableRMA)
	        Me.tableDUNNING_LETTERS = New DUNNING_LETTERSDataTable()
        MyBase.Tables.Add(Me.tableDUNNING_LETTERS)
	        Me.tablePICKLISTS = New PICKLISTSDataTable()
        MyBase.Tables.Add(Me.tablePICKLISTS)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Function ShouldSerializeRECEIVABLE_aux_update_printed() As Boolean
		Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Function ShouldSerializeRECEIVABLE_aux() As Boolean
		Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Function ShouldSerializeAux_for_Emails() As Boolean
		Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Function ShouldSerializeAux_for_Emails652() As Boolean
		Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Function ShouldSerializePACKLISTS_FOR_REFER() As Boolean
		Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Function ShouldSerializeBANK_ACCOUNT() As Boolean
		Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Function ShouldSerializeCUST_ORDER_FOR_REFER() As Boolean
		Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Function ShouldSerializeRECEIVABLE() As Boolean
		Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Function ShouldSerializePACKLISTS() As Boolean
		Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Function ShouldSerializePURCHASE_ORDERS() As Boolean
		Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Function ShouldSerializeVENDOR() As Boolean
		Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Function ShouldSerializeCUSTOMER() As Boolean
		Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Function ShouldSerializeCUSTOMER_ORDERS() As Boolean
		Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Function ShouldSerializeQUOTE() As Boolean
		Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Function ShouldSerializeCUST_STATEMENT() As Boolean
		Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Function ShouldSerializePAYMENTS() As Boolean
		Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Function ShouldSerializeVENDOR_SUMMARY() As Boolean
		Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Function ShouldSerializeCUSTOMER_SUMMARY() As Boolean
		Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Function ShouldSerializeRMA() As Boolean
		Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Function ShouldSerializeDUNNING_LETTERS() As Boolean
		Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Function ShouldSerializePICKLISTS() As Boolean
		Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CollectionChangeEventArgs)
		If (e.Action = Global.System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
		Dim ds As Ds = New Ds()
        Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
        Dim any As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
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
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class RECEIVABLE_aux_update_printedDataTable
        Inherits Global.System.Data.TypedTableBase(Of RECEIVABLE_aux_update_printedRow)
        
        Private columnINVOICE_ID As Global.System.Data.DataColumn
        
        Private columnPRINTED_DATE As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "RECEIVABLE_aux_update_printed"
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
        Public ReadOnly Property INVOICE_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnINVOICE_ID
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
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
         Global.System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Default ReadOnly Property Item(ByVal index As Integer) As RECEIVABLE_aux_update_printedRow
            Get
                Return CType(Me.Rows(index),RECEIVABLE_aux_update_printedRow)
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event RECEIVABLE_aux_update_printedRowChanging As RECEIVABLE_aux_update_printedRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event RECEIVABLE_aux_update_printedRowChanged As RECEIVABLE_aux_update_printedRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event RECEIVABLE_aux_update_printedRowDeleting As RECEIVABLE_aux_update_printedRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event RECEIVABLE_aux_update_printedRowDeleted As RECEIVABLE_aux_update_printedRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Sub AddRECEIVABLE_aux_update_printedRow(ByVal row As RECEIVABLE_aux_update_printedRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Function AddRECEIVABLE_aux_update_printedRow(ByVal INVOICE_ID As String, ByVal PRINTED_DATE As Date) As RECEIVABLE_aux_update_printedRow
            Dim rowRECEIVABLE_aux_update_printedRow As RECEIVABLE_aux_update_printedRow = CType(Me.NewRow,RECEIVABLE_aux_update_printedRow)
            Dim columnValuesArray() As Object = New Object() {INVOICE_ID, PRINTED_DATE}
            rowRECEIVABLE_aux_update_printedRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowRECEIVABLE_aux_update_printedRow)
            Return rowRECEIVABLE_aux_update_printedRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function FindByINVOICE_ID(ByVal INVOICE_ID As String) As RECEIVABLE_aux_update_printedRow
            Return CType(Me.Rows.Find(New Object() {INVOICE_ID}),RECEIVABLE_aux_update_printedRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As RECEIVABLE_aux_update_printedDataTable = CType(MyBase.Clone,RECEIVABLE_aux_update_printedDataTable)
            cln.InitVars
            Return cln
        End Function
        
    End Class
    
End Class
