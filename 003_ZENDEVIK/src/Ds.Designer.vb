'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Global.System.Serializable(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.ComponentModel.ToolboxItem(true),  _
 Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedDataSetSchema"),  _
 Global.System.Xml.Serialization.XmlRootAttribute("Ds"),  _
 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.DataSet")>  _
Partial Public Class Ds
    Inherits Global.System.Data.DataSet
    
    Private tableRECEIVABLE_aux_update_printed As RECEIVABLE_aux_update_printedDataTable
    
    Private tableRECEIVABLE_aux As RECEIVABLE_auxDataTable
    
    Private tableAux_for_Emails As Aux_for_EmailsDataTable
    
    Private tableAux_for_Emails652 As Aux_for_Emails652DataTable
    
    Private tablePACKLISTS_FOR_REFER As PACKLISTS_FOR_REFERDataTable
    
    Private tableBANK_ACCOUNT As BANK_ACCOUNTDataTable
    
    Private tableCUST_ORDER_FOR_REFER As CUST_ORDER_FOR_REFERDataTable
    
    Private tableRECEIVABLE As RECEIVABLEDataTable
    
    Private tablePACKLISTS As PACKLISTSDataTable
    
    Private tablePURCHASE_ORDERS As PURCHASE_ORDERSDataTable
    
    Private tableVENDOR As VENDORDataTable
    
    Private tableCUSTOMER As CUSTOMERDataTable
    
    Private tableCUSTOMER_ORDERS As CUSTOMER_ORDERSDataTable
    
    Private tableQUOTE As QUOTEDataTable
    
    Private tableCUST_STATEMENT As CUST_STATEMENTDataTable
    
    Private tablePAYMENTS As PAYMENTSDataTable
    
    Private tableVENDOR_SUMMARY As VENDOR_SUMMARYDataTable
    
    Private tableCUSTOMER_SUMMARY As CUSTOMER_SUMMARYDataTable
    
    Private tableRMA As RMADataTable
    
    Private tableDUNNING_LETTERS As DUNNING_LETTERSDataTable
    
    Private tablePICKLISTS As PICKLISTSDataTable
    
    Private _schemaSerializationMode As Global.System.Data.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context, false)
        If (Me.IsBinarySerialized(info, context) = true) Then
            Me.InitVars(false)
            Dim schemaChangedHandler1 As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)),String)
        If (Me.DetermineSchemaSerializationMode(info, context) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("RECEIVABLE_aux_update_printed")) Is Nothing) Then
                MyBase.Tables.Add(New RECEIVABLE_aux_update_printedDataTable(ds.Tables("RECEIVABLE_aux_update_printed")))
            End If
            If (Not (ds.Tables("RECEIVABLE_aux")) Is Nothing) Then
                MyBase.Tables.Add(New RECEIVABLE_auxDataTable(ds.Tables("RECEIVABLE_aux")))
            End If
            If (Not (ds.Tables("Aux_for_Emails")) Is Nothing) Then
                MyBase.Tables.Add(New Aux_for_EmailsDataTable(ds.Tables("Aux_for_Emails")))
            End If
            If (Not (ds.Tables("Aux_for_Emails652")) Is Nothing) Then
                MyBase.Tables.Add(New Aux_for_Emails652DataTable(ds.Tables("Aux_for_Emails652")))
            End If
            If (Not (ds.Tables("PACKLISTS_FOR_REFER")) Is Nothing) Then
                MyBase.Tables.Add(New PACKLISTS_FOR_REFERDataTable(ds.Tables("PACKLISTS_FOR_REFER")))
            End If
            If (Not (ds.Tables("BANK_ACCOUNT")) Is Nothing) Then
                MyBase.Tables.Add(New BANK_ACCOUNTDataTable(ds.Tables("BANK_ACCOUNT")))
            End If
            If (Not (ds.Tables("CUST_ORDER_FOR_REFER")) Is Nothing) Then
                MyBase.Tables.Add(New CUST_ORDER_FOR_REFERDataTable(ds.Tables("CUST_ORDER_FOR_REFER")))
            End If
            If (Not (ds.Tables("RECEIVABLE")) Is Nothing) Then
                MyBase.Tables.Add(New RECEIVABLEDataTable(ds.Tables("RECEIVABLE")))
            End If
            If (Not (ds.Tables("PACKLISTS")) Is Nothing) Then
                MyBase.Tables.Add(New PACKLISTSDataTable(ds.Tables("PACKLISTS")))
            End If
            If (Not (ds.Tables("PURCHASE_ORDERS")) Is Nothing) Then
                MyBase.Tables.Add(New PURCHASE_ORDERSDataTable(ds.Tables("PURCHASE_ORDERS")))
            End If
            If (Not (ds.Tables("VENDOR")) Is Nothing) Then
                MyBase.Tables.Add(New VENDORDataTable(ds.Tables("VENDOR")))
            End If
            If (Not (ds.Tables("CUSTOMER")) Is Nothing) Then
                MyBase.Tables.Add(New CUSTOMERDataTable(ds.Tables("CUSTOMER")))
            End If
            If (Not (ds.Tables("CUSTOMER_ORDERS")) Is Nothing) Then
                MyBase.Tables.Add(New CUSTOMER_ORDERSDataTable(ds.Tables("CUSTOMER_ORDERS")))
            End If
            If (Not (ds.Tables("QUOTE")) Is Nothing) Then
                MyBase.Tables.Add(New QUOTEDataTable(ds.Tables("QUOTE")))
            End If
            If (Not (ds.Tables("CUST_STATEMENT")) Is Nothing) Then
                MyBase.Tables.Add(New CUST_STATEMENTDataTable(ds.Tables("CUST_STATEMENT")))
            End If
            If (Not (ds.Tables("PAYMENTS")) Is Nothing) Then
                MyBase.Tables.Add(New PAYMENTSDataTable(ds.Tables("PAYMENTS")))
            End If
            If (Not (ds.Tables("VENDOR_SUMMARY")) Is Nothing) Then
                MyBase.Tables.Add(New VENDOR_SUMMARYDataTable(ds.Tables("VENDOR_SUMMARY")))
            End If
            If (Not (ds.Tables("CUSTOMER_SUMMARY")) Is Nothing) Then
                MyBase.Tables.Add(New CUSTOMER_SUMMARYDataTable(ds.Tables("CUSTOMER_SUMMARY")))
            End If
            If (Not (ds.Tables("RMA")) Is Nothing) Then
                MyBase.Tables.Add(New RMADataTable(ds.Tables("RMA")))
            End If
            If (Not (ds.Tables("DUNNING_LETTERS")) Is Nothing) Then
                MyBase.Tables.Add(New DUNNING_LETTERSDataTable(ds.Tables("DUNNING_LETTERS")))
            End If
            If (Not (ds.Tables("PICKLISTS")) Is Nothing) Then
                MyBase.Tables.Add(New PICKLISTSDataTable(ds.Tables("PICKLISTS")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            Me.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
        End If
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property RECEIVABLE_aux_update_printed() As RECEIVABLE_aux_update_printedDataTable
        Get
            Return Me.tableRECEIVABLE_aux_update_printed
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property RECEIVABLE_aux() As RECEIVABLE_auxDataTable
        Get
            Return Me.tableRECEIVABLE_aux
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property Aux_for_Emails() As Aux_for_EmailsDataTable
        Get
            Return Me.tableAux_for_Emails
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property Aux_for_Emails652() As Aux_for_Emails652DataTable
        Get
            Return Me.tableAux_for_Emails652
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property PACKLISTS_FOR_REFER() As PACKLISTS_FOR_REFERDataTable
        Get
            Return Me.tablePACKLISTS_FOR_REFER
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property BANK_ACCOUNT() As BANK_ACCOUNTDataTable
        Get
            Return Me.tableBANK_ACCOUNT
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property CUST_ORDER_FOR_REFER() As CUST_ORDER_FOR_REFERDataTable
        Get
            Return Me.tableCUST_ORDER_FOR_REFER
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property RECEIVABLE() As RECEIVABLEDataTable
        Get
            Return Me.tableRECEIVABLE
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property PACKLISTS() As PACKLISTSDataTable
        Get
            Return Me.tablePACKLISTS
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property PURCHASE_ORDERS() As PURCHASE_ORDERSDataTable
        Get
            Return Me.tablePURCHASE_ORDERS
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property VENDOR() As VENDORDataTable
        Get
            Return Me.tableVENDOR
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property CUSTOMER() As CUSTOMERDataTable
        Get
            Return Me.tableCUSTOMER
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property CUSTOMER_ORDERS() As CUSTOMER_ORDERSDataTable
        Get
            Return Me.tableCUSTOMER_ORDERS
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property QUOTE() As QUOTEDataTable
        Get
            Return Me.tableQUOTE
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property CUST_STATEMENT() As CUST_STATEMENTDataTable
        Get
            Return Me.tableCUST_STATEMENT
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property PAYMENTS() As PAYMENTSDataTable
        Get
            Return Me.tablePAYMENTS
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property VENDOR_SUMMARY() As VENDOR_SUMMARYDataTable
        Get
            Return Me.tableVENDOR_SUMMARY
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property CUSTOMER_SUMMARY() As CUSTOMER_SUMMARYDataTable
        Get
            Return Me.tableCUSTOMER_SUMMARY
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property RMA() As RMADataTable
        Get
            Return Me.tableRMA
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property DUNNING_LETTERS() As DUNNING_LETTERSDataTable
        Get
            Return Me.tableDUNNING_LETTERS
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property PICKLISTS() As PICKLISTSDataTable
        Get
            Return Me.tablePICKLISTS
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.BrowsableAttribute(true),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Visible)>  _
    Public Overrides Property SchemaSerializationMode() As Global.System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set
            Me._schemaSerializationMode = value
        End Set
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Tables() As Global.System.Data.DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Relations() As Global.System.Data.DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Overrides Function Clone() As Global.System.Data.DataSet
        Dim cln As Ds = CType(MyBase.Clone,Ds)
        cln.InitVars
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Global.System.Xml.XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("RECEIVABLE_aux_update_printed")) Is Nothing) Then
                MyBase.Tables.Add(New RECEIVABLE_aux_update_printedDataTable(ds.Tables("RECEIVABLE_aux_update_printed")))
            End If
            If (Not (ds.Tables("RECEIVABLE_aux")) Is Nothing) Then
                MyBase.Tables.Add(New RECEIVABLE_auxDataTable(ds.Tables("RECEIVABLE_aux")))
            End If
            If (Not (ds.Tables("Aux_for_Emails")) Is Nothing) Then
                MyBase.Tables.Add(New Aux_for_EmailsDataTable(ds.Tables("Aux_for_Emails")))
            End If
            If (Not (ds.Tables("Aux_for_Emails652")) Is Nothing) Then
                MyBase.Tables.Add(New Aux_for_Emails652DataTable(ds.Tables("Aux_for_Emails652")))
            End If
            If (Not (ds.Tables("PACKLISTS_FOR_REFER")) Is Nothing) Then
                MyBase.Tables.Add(New PACKLISTS_FOR_REFERDataTable(ds.Tables("PACKLISTS_FOR_REFER")))
            End If
            If (Not (ds.Tables("BANK_ACCOUNT")) Is Nothing) Then
                MyBase.Tables.Add(New BANK_ACCOUNTDataTable(ds.Tables("BANK_ACCOUNT")))
            End If
            If (Not (ds.Tables("CUST_ORDER_FOR_REFER")) Is Nothing) Then
                MyBase.Tables.Add(New CUST_ORDER_FOR_REFERDataTable(ds.Tables("CUST_ORDER_FOR_REFER")))
            End If
            If (Not (ds.Tables("RECEIVABLE")) Is Nothing) Then
                MyBase.Tables.Add(New RECEIVABLEDataTable(ds.Tables("RECEIVABLE")))
            End If
            If (Not (ds.Tables("PACKLISTS")) Is Nothing) Then
                MyBase.Tables.Add(New PACKLISTSDataTable(ds.Tables("PACKLISTS")))
            End If
            If (Not (ds.Tables("PURCHASE_ORDERS")) Is Nothing) Then
                MyBase.Tables.Add(New PURCHASE_ORDERSDataTable(ds.Tables("PURCHASE_ORDERS")))
            End If
            If (Not (ds.Tables("VENDOR")) Is Nothing) Then
                MyBase.Tables.Add(New VENDORDataTable(ds.Tables("VENDOR")))
            End If
            If (Not (ds.Tables("CUSTOMER")) Is Nothing) Then
                MyBase.Tables.Add(New CUSTOMERDataTable(ds.Tables("CUSTOMER")))
            End If
            If (Not (ds.Tables("CUSTOMER_ORDERS")) Is Nothing) Then
                MyBase.Tables.Add(New CUSTOMER_ORDERSDataTable(ds.Tables("CUSTOMER_ORDERS")))
            End If
            If (Not (ds.Tables("QUOTE")) Is Nothing) Then
                MyBase.Tables.Add(New QUOTEDataTable(ds.Tables("QUOTE")))
            End If
            If (Not (ds.Tables("CUST_STATEMENT")) Is Nothing) Then
                MyBase.Tables.Add(New CUST_STATEMENTDataTable(ds.Tables("CUST_STATEMENT")))
            End If
            If (Not (ds.Tables("PAYMENTS")) Is Nothing) Then
                MyBase.Tables.Add(New PAYMENTSDataTable(ds.Tables("PAYMENTS")))
            End If
            If (Not (ds.Tables("VENDOR_SUMMARY")) Is Nothing) Then
                MyBase.Tables.Add(New VENDOR_SUMMARYDataTable(ds.Tables("VENDOR_SUMMARY")))
            End If
            If (Not (ds.Tables("CUSTOMER_SUMMARY")) Is Nothing) Then
                MyBase.Tables.Add(New CUSTOMER_SUMMARYDataTable(ds.Tables("CUSTOMER_SUMMARY")))
            End If
            If (Not (ds.Tables("RMA")) Is Nothing) Then
                MyBase.Tables.Add(New RMADataTable(ds.Tables("RMA")))
            End If
            If (Not (ds.Tables("DUNNING_LETTERS")) Is Nothing) Then
                MyBase.Tables.Add(New DUNNING_LETTERSDataTable(ds.Tables("DUNNING_LETTERS")))
            End If
            If (Not (ds.Tables("PICKLISTS")) Is Nothing) Then
                MyBase.Tables.Add(New PICKLISTSDataTable(ds.Tables("PICKLISTS")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            Me.ReadXml(reader)
            Me.InitVars
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
        Dim stream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
        Me.WriteXmlSchema(New Global.System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return Global.System.Xml.Schema.XmlSchema.Read(New Global.System.Xml.XmlTextReader(stream), Nothing)
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Friend Overloads Sub InitVars()
        Me.InitVars(true)
    End Sub
    
End Class
