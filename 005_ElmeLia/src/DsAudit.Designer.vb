Option Strict Off
Option Explicit On

'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Global.System.Serializable(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.ComponentModel.ToolboxItem(true),  _
 Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedDataSetSchema"),  _
 Global.System.Xml.Serialization.XmlRootAttribute("DsAudit"),  _
 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.DataSet")>  _
Public Class DsAudit
    Inherits Global.System.Data.DataSet
    
    Private tableAP_GL_ACC_AUDIT As AP_GL_ACC_AUDITDataTable
    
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
        Me.InitExpressions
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
            If (Me.DetermineSchemaSerializationMode(info, context) = Global.System.Data.SchemaSerializationMode.ExcludeSchema) Then
                Me.InitExpressions
            End If
            Return
        End If
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)),String)
        If (Me.DetermineSchemaSerializationMode(info, context) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("AP_GL_ACC_AUDIT")) Is Nothing) Then
                MyBase.Tables.Add(New AP_GL_ACC_AUDITDataTable(ds.Tables("AP_GL_ACC_AUDIT")))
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
            Me.InitExpressions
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
    Public ReadOnly Property AP_GL_ACC_AUDIT() As AP_GL_ACC_AUDITDataTable
        Get
            Return Me.tableAP_GL_ACC_AUDIT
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
        Dim cln As DsAudit = CType(MyBase.Clone,DsAudit)
        cln.InitVars
        cln.InitExpressions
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
            If (Not (ds.Tables("AP_GL_ACC_AUDIT")) Is Nothing) Then
                MyBase.Tables.Add(New AP_GL_ACC_AUDITDataTable(ds.Tables("AP_GL_ACC_AUDIT")))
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
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        Me.tableAP_GL_ACC_AUDIT = CType(MyBase.Tables("AP_GL_ACC_AUDIT"),AP_GL_ACC_AUDITDataTable)
        If (initTable = true) Then
            If (Not (Me.tableAP_GL_ACC_AUDIT) Is Nothing) Then
                Me.tableAP_GL_ACC_AUDIT.InitVars
            End If
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Sub InitClass()
        Me.DataSetName = "DsAudit"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/DsAudit.xsd"
        Me.EnforceConstraints = true
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        Me.tableAP_GL_ACC_AUDIT = New AP_GL_ACC_AUDITDataTable(false)
        MyBase.Tables.Add(Me.tableAP_GL_ACC_AUDIT)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Function ShouldSerializeAP_GL_ACC_AUDIT() As Boolean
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
        Dim ds As DsAudit = New DsAudit()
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
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Sub InitExpressions()
        Me.AP_GL_ACC_AUDIT.TotalAmountColumn.Expression = "FixedChargeAmount + Amount"
    End Sub
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Public Class AP_GL_ACC_AUDITDataTable
        Inherits Global.System.Data.TypedTableBase(Of AP_GL_ACC_AUDITRow)
        
        Private columnSITE_ID As Global.System.Data.DataColumn
        
        Private columnVendor_Id As Global.System.Data.DataColumn
        
        Private columnVendor_Name As Global.System.Data.DataColumn
        
        Private columnInvoice_Date As Global.System.Data.DataColumn
        
        Private columnPosting_Date As Global.System.Data.DataColumn
        
        Private columnInvoice_Id As Global.System.Data.DataColumn
        
        Private columnPay_Status As Global.System.Data.DataColumn
        
        Private columnVoucher_Id As Global.System.Data.DataColumn
        
        Private columnPO As Global.System.Data.DataColumn
        
        Private columnPO_Ln As Global.System.Data.DataColumn
        
        Private columnReference As Global.System.Data.DataColumn
        
        Private columnPO_Ln_Part_Id As Global.System.Data.DataColumn
        
        Private columnPart_Description As Global.System.Data.DataColumn
        
        Private columnQty As Global.System.Data.DataColumn
        
        Private columnAmount As Global.System.Data.DataColumn
        
        Private columnFixedChargeAmount As Global.System.Data.DataColumn
        
        Private columnTotalAmount As Global.System.Data.DataColumn
        
        Private columnVoucher_GL_Acc As Global.System.Data.DataColumn
        
        Private columnVoucher_GL_Acc_Desc As Global.System.Data.DataColumn
        
        Private columnPO_Expense_GL_Acc As Global.System.Data.DataColumn
        
        Private columnPO_Expense_GL_Acc_Desc As Global.System.Data.DataColumn
        
        Private columnUser_Id As Global.System.Data.DataColumn
        
        Private columnCurrency As Global.System.Data.DataColumn
        
        Private columnSELL_RATE As Global.System.Data.DataColumn
        
        Private columnPO_Ln_User_1 As Global.System.Data.DataColumn
        
        Private columnPO_Ln_User_2 As Global.System.Data.DataColumn
        
        Private columnPO_Ln_User_3 As Global.System.Data.DataColumn
        
        Private columnPO_Ln_User_4 As Global.System.Data.DataColumn
        
        Private columnPO_Ln_User_5 As Global.System.Data.DataColumn
        
        Private columnPO_Ln_User_6 As Global.System.Data.DataColumn
        
        Private columnPO_Ln_User_7 As Global.System.Data.DataColumn
        
        Private columnPO_Ln_User_8 As Global.System.Data.DataColumn
        
        Private columnPO_Ln_User_9 As Global.System.Data.DataColumn
        
        Private columnPO_Ln_User_10 As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New()
            Me.New(false)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New(ByVal initExpressions As Boolean)
            MyBase.New
            Me.TableName = "AP_GL_ACC_AUDIT"
            Me.BeginInit
            Me.InitClass
            If (initExpressions = true) Then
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
        Public ReadOnly Property Vendor_IdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnVendor_Id
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Vendor_NameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnVendor_Name
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Invoice_DateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnInvoice_Date
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Posting_DateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPosting_Date
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Invoice_IdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnInvoice_Id
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Pay_StatusColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPay_Status
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Voucher_IdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnVoucher_Id
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property POColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property PO_LnColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPO_Ln
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ReferenceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnReference
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property PO_Ln_Part_IdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPO_Ln_Part_Id
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Part_DescriptionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPart_Description
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property QtyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnQty
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property AmountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAmount
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property FixedChargeAmountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFixedChargeAmount
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property TotalAmountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTotalAmount
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Voucher_GL_AccColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnVoucher_GL_Acc
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Voucher_GL_Acc_DescColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnVoucher_GL_Acc_Desc
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property PO_Expense_GL_AccColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPO_Expense_GL_Acc
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property PO_Expense_GL_Acc_DescColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPO_Expense_GL_Acc_Desc
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property User_IdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnUser_Id
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property CurrencyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCurrency
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property SELL_RATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSELL_RATE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property PO_Ln_User_1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPO_Ln_User_1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property PO_Ln_User_2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPO_Ln_User_2
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property PO_Ln_User_3Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPO_Ln_User_3
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property PO_Ln_User_4Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPO_Ln_User_4
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property PO_Ln_User_5Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPO_Ln_User_5
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property PO_Ln_User_6Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPO_Ln_User_6
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property PO_Ln_User_7Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPO_Ln_User_7
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property PO_Ln_User_8Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPO_Ln_User_8
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property PO_Ln_User_9Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPO_Ln_User_9
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property PO_Ln_User_10Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPO_Ln_User_10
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As AP_GL_ACC_AUDITRow
            Get
                Return CType(Me.Rows(index),AP_GL_ACC_AUDITRow)
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event AP_GL_ACC_AUDITRowChanging As AP_GL_ACC_AUDITRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event AP_GL_ACC_AUDITRowChanged As AP_GL_ACC_AUDITRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event AP_GL_ACC_AUDITRowDeleting As AP_GL_ACC_AUDITRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event AP_GL_ACC_AUDITRowDeleted As AP_GL_ACC_AUDITRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Sub AddAP_GL_ACC_AUDITRow(ByVal row As AP_GL_ACC_AUDITRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Function AddAP_GL_ACC_AUDITRow(ByVal SITE_ID As String, ByVal Vendor_Id As String, ByVal Vendor_Name As String, ByVal Invoice_Date As Date, ByVal Posting_Date As Date, ByVal Invoice_Id As String, ByVal Pay_Status As String, ByVal Voucher_Id As String, ByVal PO As String, ByVal PO_Ln As Short, ByVal Reference As String, ByVal PO_Ln_Part_Id As String, ByVal Part_Description As String, ByVal Qty As Decimal, ByVal Amount As Decimal, ByVal FixedChargeAmount As Decimal, ByVal TotalAmount As Decimal, ByVal Voucher_GL_Acc As String, ByVal Voucher_GL_Acc_Desc As String, ByVal PO_Expense_GL_Acc As String, ByVal PO_Expense_GL_Acc_Desc As String, ByVal User_Id As String, ByVal Currency As String, ByVal SELL_RATE As Decimal, ByVal PO_Ln_User_1 As String, ByVal PO_Ln_User_2 As String, ByVal PO_Ln_User_3 As String, ByVal PO_Ln_User_4 As String, ByVal PO_Ln_User_5 As String, ByVal PO_Ln_User_6 As String, ByVal PO_Ln_User_7 As String, ByVal PO_Ln_User_8 As String, ByVal PO_Ln_User_9 As String, ByVal PO_Ln_User_10 As String) As AP_GL_ACC_AUDITRow
            Dim rowAP_GL_ACC_AUDITRow As AP_GL_ACC_AUDITRow = CType(Me.NewRow,AP_GL_ACC_AUDITRow)
            Dim columnValuesArray() As Object = New Object() {SITE_ID, Vendor_Id, Vendor_Name, Invoice_Date, Posting_Date, Invoice_Id, Pay_Status, Voucher_Id, PO, PO_Ln, Reference, PO_Ln_Part_Id, Part_Description, Qty, Amount, FixedChargeAmount, TotalAmount, Voucher_GL_Acc, Voucher_GL_Acc_Desc, PO_Expense_GL_Acc, PO_Expense_GL_Acc_Desc, User_Id, Currency, SELL_RATE, PO_Ln_User_1, PO_Ln_User_2, PO_Ln_User_3, PO_Ln_User_4, PO_Ln_User_5, PO_Ln_User_6, PO_Ln_User_7, PO_Ln_User_8, PO_Ln_User_9, PO_Ln_User_10}
            rowAP_GL_ACC_AUDITRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowAP_GL_ACC_AUDITRow)
            Return rowAP_GL_ACC_AUDITRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Function AddAP_GL_ACC_AUDITRow(ByVal SITE_ID As String, ByVal Vendor_Id As String, ByVal Vendor_Name As String, ByVal Invoice_Date As Date, ByVal Posting_Date As Date, ByVal Invoice_Id As String, ByVal Pay_Status As String, ByVal Voucher_Id As String, ByVal PO As String, ByVal PO_Ln As Short, ByVal Reference As String, ByVal PO_Ln_Part_Id As String, ByVal Part_Description As String, ByVal Qty As Decimal, ByVal Amount As Decimal, ByVal FixedChargeAmount As Decimal, ByVal Voucher_GL_Acc As String, ByVal Voucher_GL_Acc_Desc As String, ByVal PO_Expense_GL_Acc As String, ByVal PO_Expense_GL_Acc_Desc As String, ByVal User_Id As String, ByVal Currency As String, ByVal SELL_RATE As Decimal, ByVal PO_Ln_User_1 As String, ByVal PO_Ln_User_2 As String, ByVal PO_Ln_User_3 As String, ByVal PO_Ln_User_4 As String, ByVal PO_Ln_User_5 As String, ByVal PO_Ln_User_6 As String, ByVal PO_Ln_User_7 As String, ByVal PO_Ln_User_8 As String, ByVal PO_Ln_User_9 As String, ByVal PO_Ln_User_10 As String) As AP_GL_ACC_AUDITRow
            Dim rowAP_GL_ACC_AUDITRow As AP_GL_ACC_AUDITRow = CType(Me.NewRow,AP_GL_ACC_AUDITRow)
            Dim columnValuesArray() As Object = New Object() {SITE_ID, Vendor_Id, Vendor_Name, Invoice_Date, Posting_Date, Invoice_Id, Pay_Status, Voucher_Id, PO, PO_Ln, Reference, PO_Ln_Part_Id, Part_Description, Qty, Amount, FixedChargeAmount, Nothing, Voucher_GL_Acc, Voucher_GL_Acc_Desc, PO_Expense_GL_Acc, PO_Expense_GL_Acc_Desc, User_Id, Currency, SELL_RATE, PO_Ln_User_1, PO_Ln_User_2, PO_Ln_User_3, PO_Ln_User_4, PO_Ln_User_5, PO_Ln_User_6, PO_Ln_User_7, PO_Ln_User_8, PO_Ln_User_9, PO_Ln_User_10}
            rowAP_GL_ACC_AUDITRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowAP_GL_ACC_AUDITRow)
            Return rowAP_GL_ACC_AUDITRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As AP_GL_ACC_AUDITDataTable = CType(MyBase.Clone,AP_GL_ACC_AUDITDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New AP_GL_ACC_AUDITDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnSITE_ID = MyBase.Columns("SITE_ID")
            Me.columnVendor_Id = MyBase.Columns("Vendor_Id")
            Me.columnVendor_Name = MyBase.Columns("Vendor_Name")
            Me.columnInvoice_Date = MyBase.Columns("Invoice_Date")
            Me.columnPosting_Date = MyBase.Columns("Posting_Date")
            Me.columnInvoice_Id = MyBase.Columns("Invoice_Id")
            Me.columnPay_Status = MyBase.Columns("Pay_Status")
            Me.columnVoucher_Id = MyBase.Columns("Voucher_Id")
            Me.columnPO = MyBase.Columns("PO")
            Me.columnPO_Ln = MyBase.Columns("PO_Ln")
            Me.columnReference = MyBase.Columns("Reference")
            Me.columnPO_Ln_Part_Id = MyBase.Columns("PO_Ln_Part_Id")
            Me.columnPart_Description = MyBase.Columns("Part_Description")
            Me.columnQty = MyBase.Columns("Qty")
            Me.columnAmount = MyBase.Columns("Amount")
            Me.columnFixedChargeAmount = MyBase.Columns("FixedChargeAmount")
            Me.columnTotalAmount = MyBase.Columns("TotalAmount")
            Me.columnVoucher_GL_Acc = MyBase.Columns("Voucher_GL_Acc")
            Me.columnVoucher_GL_Acc_Desc = MyBase.Columns("Voucher_GL_Acc_Desc")
            Me.columnPO_Expense_GL_Acc = MyBase.Columns("PO_Expense_GL_Acc")
            Me.columnPO_Expense_GL_Acc_Desc = MyBase.Columns("PO Expense GL Acc Desc")
            Me.columnUser_Id = MyBase.Columns("User_Id")
            Me.columnCurrency = MyBase.Columns("Currency")
            Me.columnSELL_RATE = MyBase.Columns("SELL_RATE")
            Me.columnPO_Ln_User_1 = MyBase.Columns("PO_Ln_User_1")
            Me.columnPO_Ln_User_2 = MyBase.Columns("PO_Ln_User_2")
            Me.columnPO_Ln_User_3 = MyBase.Columns("PO_Ln_User_3")
            Me.columnPO_Ln_User_4 = MyBase.Columns("PO_Ln_User_4")
            Me.columnPO_Ln_User_5 = MyBase.Columns("PO_Ln_User_5")
            Me.columnPO_Ln_User_6 = MyBase.Columns("PO_Ln_User_6")
            Me.columnPO_Ln_User_7 = MyBase.Columns("PO_Ln_User_7")
            Me.columnPO_Ln_User_8 = MyBase.Columns("PO_Ln_User_8")
            Me.columnPO_Ln_User_9 = MyBase.Columns("PO_Ln_User_9")
            Me.columnPO_Ln_User_10 = MyBase.Columns("PO_Ln_User_10")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Private Sub InitClass()
            Me.columnSITE_ID = New Global.System.Data.DataColumn("SITE_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSITE_ID)
            Me.columnVendor_Id = New Global.System.Data.DataColumn("Vendor_Id", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVendor_Id)
            Me.columnVendor_Name = New Global.System.Data.DataColumn("Vendor_Name", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVendor_Name)
            Me.columnInvoice_Date = New Global.System.Data.DataColumn("Invoice_Date", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnInvoice_Date)
            Me.columnPosting_Date = New Global.System.Data.DataColumn("Posting_Date", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPosting_Date)
            Me.columnInvoice_Id = New Global.System.Data.DataColumn("Invoice_Id", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnInvoice_Id)
            Me.columnPay_Status = New Global.System.Data.DataColumn("Pay_Status", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPay_Status)
            Me.columnVoucher_Id = New Global.System.Data.DataColumn("Voucher_Id", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVoucher_Id)
            Me.columnPO = New Global.System.Data.DataColumn("PO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPO)
            Me.columnPO_Ln = New Global.System.Data.DataColumn("PO_Ln", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPO_Ln)
            Me.columnReference = New Global.System.Data.DataColumn("Reference", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnReference)
            Me.columnPO_Ln_Part_Id = New Global.System.Data.DataColumn("PO_Ln_Part_Id", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPO_Ln_Part_Id)
            Me.columnPart_Description = New Global.System.Data.DataColumn("Part_Description", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPart_Description)
            Me.columnQty = New Global.System.Data.DataColumn("Qty", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnQty)
            Me.columnAmount = New Global.System.Data.DataColumn("Amount", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAmount)
            Me.columnFixedChargeAmount = New Global.System.Data.DataColumn("FixedChargeAmount", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFixedChargeAmount)
            Me.columnTotalAmount = New Global.System.Data.DataColumn("TotalAmount", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTotalAmount)
            Me.columnVoucher_GL_Acc = New Global.System.Data.DataColumn("Voucher_GL_Acc", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVoucher_GL_Acc)
            Me.columnVoucher_GL_Acc_Desc = New Global.System.Data.DataColumn("Voucher_GL_Acc_Desc", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVoucher_GL_Acc_Desc)
            Me.columnPO_Expense_GL_Acc = New Global.System.Data.DataColumn("PO_Expense_GL_Acc", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPO_Expense_GL_Acc)
            Me.columnPO_Expense_GL_Acc_Desc = New Global.System.Data.DataColumn("PO Expense GL Acc Desc", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPO_Expense_GL_Acc_Desc)
            Me.columnUser_Id = New Global.System.Data.DataColumn("User_Id", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUser_Id)
            Me.columnCurrency = New Global.System.Data.DataColumn("Currency", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCurrency)
            Me.columnSELL_RATE = New Global.System.Data.DataColumn("SELL_RATE", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSELL_RATE)
            Me.columnPO_Ln_User_1 = New Global.System.Data.DataColumn("PO_Ln_User_1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPO_Ln_User_1)
            Me.columnPO_Ln_User_2 = New Global.System.Data.DataColumn("PO_Ln_User_2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPO_Ln_User_2)
            Me.columnPO_Ln_User_3 = New Global.System.Data.DataColumn("PO_Ln_User_3", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPO_Ln_User_3)
            Me.columnPO_Ln_User_4 = New Global.System.Data.DataColumn("PO_Ln_User_4", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPO_Ln_User_4)
            Me.columnPO_Ln_User_5 = New Global.System.Data.DataColumn("PO_Ln_User_5", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPO_Ln_User_5)
            Me.columnPO_Ln_User_6 = New Global.System.Data.DataColumn("PO_Ln_User_6", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPO_Ln_User_6)
            Me.columnPO_Ln_User_7 = New Global.System.Data.DataColumn("PO_Ln_User_7", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPO_Ln_User_7)
            Me.columnPO_Ln_User_8 = New Global.System.Data.DataColumn("PO_Ln_User_8", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPO_Ln_User_8)
            Me.columnPO_Ln_User_9 = New Global.System.Data.DataColumn("PO_Ln_User_9", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPO_Ln_User_9)
            Me.columnPO_Ln_User_10 = New Global.System.Data.DataColumn("PO_Ln_User_10", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPO_Ln_User_10)
            Me.columnSITE_ID.Caption = "SIite Id"
            Me.columnVendor_Id.MaxLength = 15
            Me.columnInvoice_Date.AllowDBNull = false
            Me.columnPosting_Date.AllowDBNull = false
            Me.columnInvoice_Id.AllowDBNull = false
            Me.columnInvoice_Id.MaxLength = 15
            Me.columnPay_Status.AllowDBNull = false
            Me.columnPay_Status.MaxLength = 1
            Me.columnVoucher_Id.ReadOnly = true
            Me.columnVoucher_Id.MaxLength = 15
            Me.columnPO.MaxLength = 15
            Me.columnAmount.DefaultValue = CType(0,Decimal)
            Me.columnFixedChargeAmount.Caption = "Fixed Charge"
            Me.columnFixedChargeAmount.DefaultValue = CType(0,Decimal)
            Me.columnTotalAmount.ReadOnly = true
            Me.columnTotalAmount.Caption = "Total Amount"
            Me.columnTotalAmount.DefaultValue = CType(0,Decimal)
            Me.columnVoucher_GL_Acc.MaxLength = 30
            Me.columnVoucher_GL_Acc_Desc.MaxLength = 120
            Me.columnPO_Expense_GL_Acc.ReadOnly = true
            Me.columnPO_Expense_GL_Acc.MaxLength = 30
            Me.columnPO_Expense_GL_Acc_Desc.MaxLength = 120
            Me.columnUser_Id.MaxLength = 20
            Me.columnCurrency.AllowDBNull = false
            Me.columnCurrency.MaxLength = 15
            Me.columnSELL_RATE.Caption = "Payable Sell Rate"
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function NewAP_GL_ACC_AUDITRow() As AP_GL_ACC_AUDITRow
            Return CType(Me.NewRow,AP_GL_ACC_AUDITRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New AP_GL_ACC_AUDITRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(AP_GL_ACC_AUDITRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Private Sub InitExpressions()
            Me.TotalAmountColumn.Expression = "FixedChargeAmount + Amount"
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent AP_GL_ACC_AUDITRowChanged(Me, New AP_GL_ACC_AUDITRowChangeEvent(CType(e.Row,AP_GL_ACC_AUDITRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent AP_GL_ACC_AUDITRowChanging(Me, New AP_GL_ACC_AUDITRowChangeEvent(CType(e.Row,AP_GL_ACC_AUDITRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent AP_GL_ACC_AUDITRowDeleted(Me, New AP_GL_ACC_AUDITRowChangeEvent(CType(e.Row,AP_GL_ACC_AUDITRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent AP_GL_ACC_AUDITRowDeleting(Me, New AP_GL_ACC_AUDITRowChangeEvent(CType(e.Row,AP_GL_ACC_AUDITRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub RemoveAP_GL_ACC_AUDITRow(ByVal row As AP_GL_ACC_AUDITRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As DsAudit = New DsAudit()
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
            attribute2.FixedValue = "AP_GL_ACC_AUDITDataTable"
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
    Public Class AP_GL_ACC_AUDITRow
        Inherits Global.System.Data.DataRow
        
        Private tableAP_GL_ACC_AUDIT As AP_GL_ACC_AUDITDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableAP_GL_ACC_AUDIT = CType(Me.Table,AP_GL_ACC_AUDITDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SITE_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableAP_GL_ACC_AUDIT.SITE_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SITE_ID' in table 'AP_GL_ACC_AUDIT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAP_GL_ACC_AUDIT.SITE_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Vendor_Id() As String
            Get
                Try 
                    Return CType(Me(Me.tableAP_GL_ACC_AUDIT.Vendor_IdColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Vendor_Id' in table 'AP_GL_ACC_AUDIT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAP_GL_ACC_AUDIT.Vendor_IdColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Vendor_Name() As String
            Get
                Try 
                    Return CType(Me(Me.tableAP_GL_ACC_AUDIT.Vendor_NameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Vendor_Name' in table 'AP_GL_ACC_AUDIT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAP_GL_ACC_AUDIT.Vendor_NameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Invoice_Date() As Date
            Get
                Return CType(Me(Me.tableAP_GL_ACC_AUDIT.Invoice_DateColumn),Date)
            End Get
            Set
                Me(Me.tableAP_GL_ACC_AUDIT.Invoice_DateColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Posting_Date() As Date
            Get
                Return CType(Me(Me.tableAP_GL_ACC_AUDIT.Posting_DateColumn),Date)
            End Get
            Set
                Me(Me.tableAP_GL_ACC_AUDIT.Posting_DateColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Invoice_Id() As String
            Get
                Return CType(Me(Me.tableAP_GL_ACC_AUDIT.Invoice_IdColumn),String)
            End Get
            Set
                Me(Me.tableAP_GL_ACC_AUDIT.Invoice_IdColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Pay_Status() As String
            Get
                Return CType(Me(Me.tableAP_GL_ACC_AUDIT.Pay_StatusColumn),String)
            End Get
            Set
                Me(Me.tableAP_GL_ACC_AUDIT.Pay_StatusColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Voucher_Id() As String
            Get
                Try 
                    Return CType(Me(Me.tableAP_GL_ACC_AUDIT.Voucher_IdColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Voucher_Id' in table 'AP_GL_ACC_AUDIT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAP_GL_ACC_AUDIT.Voucher_IdColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PO() As String
            Get
                Try 
                    Return CType(Me(Me.tableAP_GL_ACC_AUDIT.POColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PO' in table 'AP_GL_ACC_AUDIT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAP_GL_ACC_AUDIT.POColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PO_Ln() As Short
            Get
                Try 
                    Return CType(Me(Me.tableAP_GL_ACC_AUDIT.PO_LnColumn),Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PO_Ln' in table 'AP_GL_ACC_AUDIT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAP_GL_ACC_AUDIT.PO_LnColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Reference() As String
            Get
                Try 
                    Return CType(Me(Me.tableAP_GL_ACC_AUDIT.ReferenceColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Reference' in table 'AP_GL_ACC_AUDIT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAP_GL_ACC_AUDIT.ReferenceColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PO_Ln_Part_Id() As String
            Get
                Try 
                    Return CType(Me(Me.tableAP_GL_ACC_AUDIT.PO_Ln_Part_IdColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PO_Ln_Part_Id' in table 'AP_GL_ACC_AUDIT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAP_GL_ACC_AUDIT.PO_Ln_Part_IdColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Part_Description() As String
            Get
                Try 
                    Return CType(Me(Me.tableAP_GL_ACC_AUDIT.Part_DescriptionColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Part_Description' in table 'AP_GL_ACC_AUDIT' is DBNull."& _ 
                            "", e)
                End Try
            End Get
            Set
                Me(Me.tableAP_GL_ACC_AUDIT.Part_DescriptionColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Qty() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAP_GL_ACC_AUDIT.QtyColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Qty' in table 'AP_GL_ACC_AUDIT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAP_GL_ACC_AUDIT.QtyColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Amount() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAP_GL_ACC_AUDIT.AmountColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Amount' in table 'AP_GL_ACC_AUDIT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAP_GL_ACC_AUDIT.AmountColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property FixedChargeAmount() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAP_GL_ACC_AUDIT.FixedChargeAmountColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FixedChargeAmount' in table 'AP_GL_ACC_AUDIT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAP_GL_ACC_AUDIT.FixedChargeAmountColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TotalAmount() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAP_GL_ACC_AUDIT.TotalAmountColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TotalAmount' in table 'AP_GL_ACC_AUDIT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAP_GL_ACC_AUDIT.TotalAmountColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Voucher_GL_Acc() As String
            Get
                Try 
                    Return CType(Me(Me.tableAP_GL_ACC_AUDIT.Voucher_GL_AccColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Voucher_GL_Acc' in table 'AP_GL_ACC_AUDIT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAP_GL_ACC_AUDIT.Voucher_GL_AccColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Voucher_GL_Acc_Desc() As String
            Get
                Try 
                    Return CType(Me(Me.tableAP_GL_ACC_AUDIT.Voucher_GL_Acc_DescColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Voucher_GL_Acc_Desc' in table 'AP_GL_ACC_AUDIT' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tableAP_GL_ACC_AUDIT.Voucher_GL_Acc_DescColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PO_Expense_GL_Acc() As String
            Get
                Try 
                    Return CType(Me(Me.tableAP_GL_ACC_AUDIT.PO_Expense_GL_AccColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PO_Expense_GL_Acc' in table 'AP_GL_ACC_AUDIT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAP_GL_ACC_AUDIT.PO_Expense_GL_AccColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PO_Expense_GL_Acc_Desc() As String
            Get
                Try 
                    Return CType(Me(Me.tableAP_GL_ACC_AUDIT.PO_Expense_GL_Acc_DescColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PO Expense GL Acc Desc' in table 'AP_GL_ACC_AUDIT' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableAP_GL_ACC_AUDIT.PO_Expense_GL_Acc_DescColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property User_Id() As String
            Get
                Try 
                    Return CType(Me(Me.tableAP_GL_ACC_AUDIT.User_IdColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'User_Id' in table 'AP_GL_ACC_AUDIT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAP_GL_ACC_AUDIT.User_IdColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Currency() As String
            Get
                Return CType(Me(Me.tableAP_GL_ACC_AUDIT.CurrencyColumn),String)
            End Get
            Set
                Me(Me.tableAP_GL_ACC_AUDIT.CurrencyColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SELL_RATE() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAP_GL_ACC_AUDIT.SELL_RATEColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SELL_RATE' in table 'AP_GL_ACC_AUDIT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAP_GL_ACC_AUDIT.SELL_RATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PO_Ln_User_1() As String
            Get
                Try 
                    Return CType(Me(Me.tableAP_GL_ACC_AUDIT.PO_Ln_User_1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PO_Ln_User_1' in table 'AP_GL_ACC_AUDIT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAP_GL_ACC_AUDIT.PO_Ln_User_1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PO_Ln_User_2() As String
            Get
                Try 
                    Return CType(Me(Me.tableAP_GL_ACC_AUDIT.PO_Ln_User_2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PO_Ln_User_2' in table 'AP_GL_ACC_AUDIT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAP_GL_ACC_AUDIT.PO_Ln_User_2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PO_Ln_User_3() As String
            Get
                Try 
                    Return CType(Me(Me.tableAP_GL_ACC_AUDIT.PO_Ln_User_3Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PO_Ln_User_3' in table 'AP_GL_ACC_AUDIT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAP_GL_ACC_AUDIT.PO_Ln_User_3Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PO_Ln_User_4() As String
            Get
                Try 
                    Return CType(Me(Me.tableAP_GL_ACC_AUDIT.PO_Ln_User_4Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PO_Ln_User_4' in table 'AP_GL_ACC_AUDIT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAP_GL_ACC_AUDIT.PO_Ln_User_4Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PO_Ln_User_5() As String
            Get
                Try 
                    Return CType(Me(Me.tableAP_GL_ACC_AUDIT.PO_Ln_User_5Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PO_Ln_User_5' in table 'AP_GL_ACC_AUDIT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAP_GL_ACC_AUDIT.PO_Ln_User_5Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PO_Ln_User_6() As String
            Get
                Try 
                    Return CType(Me(Me.tableAP_GL_ACC_AUDIT.PO_Ln_User_6Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PO_Ln_User_6' in table 'AP_GL_ACC_AUDIT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAP_GL_ACC_AUDIT.PO_Ln_User_6Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PO_Ln_User_7() As String
            Get
                Try 
                    Return CType(Me(Me.tableAP_GL_ACC_AUDIT.PO_Ln_User_7Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PO_Ln_User_7' in table 'AP_GL_ACC_AUDIT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAP_GL_ACC_AUDIT.PO_Ln_User_7Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PO_Ln_User_8() As String
            Get
                Try 
                    Return CType(Me(Me.tableAP_GL_ACC_AUDIT.PO_Ln_User_8Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PO_Ln_User_8' in table 'AP_GL_ACC_AUDIT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAP_GL_ACC_AUDIT.PO_Ln_User_8Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PO_Ln_User_9() As String
            Get
                Try 
                    Return CType(Me(Me.tableAP_GL_ACC_AUDIT.PO_Ln_User_9Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PO_Ln_User_9' in table 'AP_GL_ACC_AUDIT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAP_GL_ACC_AUDIT.PO_Ln_User_9Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PO_Ln_User_10() As String
            Get
                Try 
                    Return CType(Me(Me.tableAP_GL_ACC_AUDIT.PO_Ln_User_10Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PO_Ln_User_10' in table 'AP_GL_ACC_AUDIT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAP_GL_ACC_AUDIT.PO_Ln_User_10Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsSITE_IDNull() As Boolean
            Return Me.IsNull(Me.tableAP_GL_ACC_AUDIT.SITE_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetSITE_IDNull()
            Me(Me.tableAP_GL_ACC_AUDIT.SITE_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsVendor_IdNull() As Boolean
            Return Me.IsNull(Me.tableAP_GL_ACC_AUDIT.Vendor_IdColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetVendor_IdNull()
            Me(Me.tableAP_GL_ACC_AUDIT.Vendor_IdColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsVendor_NameNull() As Boolean
            Return Me.IsNull(Me.tableAP_GL_ACC_AUDIT.Vendor_NameColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetVendor_NameNull()
            Me(Me.tableAP_GL_ACC_AUDIT.Vendor_NameColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsVoucher_IdNull() As Boolean
            Return Me.IsNull(Me.tableAP_GL_ACC_AUDIT.Voucher_IdColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetVoucher_IdNull()
            Me(Me.tableAP_GL_ACC_AUDIT.Voucher_IdColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsPONull() As Boolean
            Return Me.IsNull(Me.tableAP_GL_ACC_AUDIT.POColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetPONull()
            Me(Me.tableAP_GL_ACC_AUDIT.POColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsPO_LnNull() As Boolean
            Return Me.IsNull(Me.tableAP_GL_ACC_AUDIT.PO_LnColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetPO_LnNull()
            Me(Me.tableAP_GL_ACC_AUDIT.PO_LnColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsReferenceNull() As Boolean
            Return Me.IsNull(Me.tableAP_GL_ACC_AUDIT.ReferenceColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetReferenceNull()
            Me(Me.tableAP_GL_ACC_AUDIT.ReferenceColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsPO_Ln_Part_IdNull() As Boolean
            Return Me.IsNull(Me.tableAP_GL_ACC_AUDIT.PO_Ln_Part_IdColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetPO_Ln_Part_IdNull()
            Me(Me.tableAP_GL_ACC_AUDIT.PO_Ln_Part_IdColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsPart_DescriptionNull() As Boolean
            Return Me.IsNull(Me.tableAP_GL_ACC_AUDIT.Part_DescriptionColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetPart_DescriptionNull()
            Me(Me.tableAP_GL_ACC_AUDIT.Part_DescriptionColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsQtyNull() As Boolean
            Return Me.IsNull(Me.tableAP_GL_ACC_AUDIT.QtyColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetQtyNull()
            Me(Me.tableAP_GL_ACC_AUDIT.QtyColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsAmountNull() As Boolean
            Return Me.IsNull(Me.tableAP_GL_ACC_AUDIT.AmountColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetAmountNull()
            Me(Me.tableAP_GL_ACC_AUDIT.AmountColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsFixedChargeAmountNull() As Boolean
            Return Me.IsNull(Me.tableAP_GL_ACC_AUDIT.FixedChargeAmountColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetFixedChargeAmountNull()
            Me(Me.tableAP_GL_ACC_AUDIT.FixedChargeAmountColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsTotalAmountNull() As Boolean
            Return Me.IsNull(Me.tableAP_GL_ACC_AUDIT.TotalAmountColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetTotalAmountNull()
            Me(Me.tableAP_GL_ACC_AUDIT.TotalAmountColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsVoucher_GL_AccNull() As Boolean
            Return Me.IsNull(Me.tableAP_GL_ACC_AUDIT.Voucher_GL_AccColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetVoucher_GL_AccNull()
            Me(Me.tableAP_GL_ACC_AUDIT.Voucher_GL_AccColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsVoucher_GL_Acc_DescNull() As Boolean
            Return Me.IsNull(Me.tableAP_GL_ACC_AUDIT.Voucher_GL_Acc_DescColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetVoucher_GL_Acc_DescNull()
            Me(Me.tableAP_GL_ACC_AUDIT.Voucher_GL_Acc_DescColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsPO_Expense_GL_AccNull() As Boolean
            Return Me.IsNull(Me.tableAP_GL_ACC_AUDIT.PO_Expense_GL_AccColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetPO_Expense_GL_AccNull()
            Me(Me.tableAP_GL_ACC_AUDIT.PO_Expense_GL_AccColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsPO_Expense_GL_Acc_DescNull() As Boolean
            Return Me.IsNull(Me.tableAP_GL_ACC_AUDIT.PO_Expense_GL_Acc_DescColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetPO_Expense_GL_Acc_DescNull()
            Me(Me.tableAP_GL_ACC_AUDIT.PO_Expense_GL_Acc_DescColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsUser_IdNull() As Boolean
            Return Me.IsNull(Me.tableAP_GL_ACC_AUDIT.User_IdColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetUser_IdNull()
            Me(Me.tableAP_GL_ACC_AUDIT.User_IdColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsSELL_RATENull() As Boolean
            Return Me.IsNull(Me.tableAP_GL_ACC_AUDIT.SELL_RATEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetSELL_RATENull()
            Me(Me.tableAP_GL_ACC_AUDIT.SELL_RATEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsPO_Ln_User_1Null() As Boolean
            Return Me.IsNull(Me.tableAP_GL_ACC_AUDIT.PO_Ln_User_1Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetPO_Ln_User_1Null()
            Me(Me.tableAP_GL_ACC_AUDIT.PO_Ln_User_1Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsPO_Ln_User_2Null() As Boolean
            Return Me.IsNull(Me.tableAP_GL_ACC_AUDIT.PO_Ln_User_2Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetPO_Ln_User_2Null()
            Me(Me.tableAP_GL_ACC_AUDIT.PO_Ln_User_2Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsPO_Ln_User_3Null() As Boolean
            Return Me.IsNull(Me.tableAP_GL_ACC_AUDIT.PO_Ln_User_3Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetPO_Ln_User_3Null()
            Me(Me.tableAP_GL_ACC_AUDIT.PO_Ln_User_3Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsPO_Ln_User_4Null() As Boolean
            Return Me.IsNull(Me.tableAP_GL_ACC_AUDIT.PO_Ln_User_4Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetPO_Ln_User_4Null()
            Me(Me.tableAP_GL_ACC_AUDIT.PO_Ln_User_4Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsPO_Ln_User_5Null() As Boolean
            Return Me.IsNull(Me.tableAP_GL_ACC_AUDIT.PO_Ln_User_5Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetPO_Ln_User_5Null()
            Me(Me.tableAP_GL_ACC_AUDIT.PO_Ln_User_5Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsPO_Ln_User_6Null() As Boolean
            Return Me.IsNull(Me.tableAP_GL_ACC_AUDIT.PO_Ln_User_6Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetPO_Ln_User_6Null()
            Me(Me.tableAP_GL_ACC_AUDIT.PO_Ln_User_6Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsPO_Ln_User_7Null() As Boolean
            Return Me.IsNull(Me.tableAP_GL_ACC_AUDIT.PO_Ln_User_7Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetPO_Ln_User_7Null()
            Me(Me.tableAP_GL_ACC_AUDIT.PO_Ln_User_7Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsPO_Ln_User_8Null() As Boolean
            Return Me.IsNull(Me.tableAP_GL_ACC_AUDIT.PO_Ln_User_8Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetPO_Ln_User_8Null()
            Me(Me.tableAP_GL_ACC_AUDIT.PO_Ln_User_8Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsPO_Ln_User_9Null() As Boolean
            Return Me.IsNull(Me.tableAP_GL_ACC_AUDIT.PO_Ln_User_9Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetPO_Ln_User_9Null()
            Me(Me.tableAP_GL_ACC_AUDIT.PO_Ln_User_9Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsPO_Ln_User_10Null() As Boolean
            Return Me.IsNull(Me.tableAP_GL_ACC_AUDIT.PO_Ln_User_10Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetPO_Ln_User_10Null()
            Me(Me.tableAP_GL_ACC_AUDIT.PO_Ln_User_10Column) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Class AP_GL_ACC_AUDITRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As AP_GL_ACC_AUDITRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New(ByVal row As AP_GL_ACC_AUDITRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Row() As AP_GL_ACC_AUDITRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Delegate Sub AP_GL_ACC_AUDITRowChangeEventHandler(ByVal sender As Object, ByVal e As AP_GL_ACC_AUDITRowChangeEvent)
End Class
