Option Strict Off
Option Explicit On

'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Global.System.Serializable(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.ComponentModel.ToolboxItem(true),  _
 Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedDataSetSchema"),  _
 Global.System.Xml.Serialization.XmlRootAttribute("DsGP"),  _
 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.DataSet")>  _
Partial Public Class DsGP
    Inherits Global.System.Data.DataSet
    
    Private tableCURRENCY As CURRENCYDataTable
    
    Private tableSHIPMENT_DETAIL As SHIPMENT_DETAILDataTable
    
    Private tableGP_2 As GP_2DataTable
    
    Private tableGP_1 As GP_1DataTable
    
    Private tableACCOUNT_PERIOD As ACCOUNT_PERIODDataTable
    
    Private tableDW_GROSS_PROFIT As DW_GROSS_PROFITDataTable
    
    Private tableDW_GROSS_PROFIT_SUMMARY As DW_GROSS_PROFIT_SUMMARYDataTable
    
    Private tableSHIPTO_INFO As SHIPTO_INFODataTable
    
    Private tableGP_MFG As GP_MFGDataTable
    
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
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet
            ds.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("CURRENCY")) Is Nothing) Then
                MyBase.Tables.Add(New CURRENCYDataTable(ds.Tables("CURRENCY")))
            End If
            If (Not (ds.Tables("SHIPMENT_DETAIL")) Is Nothing) Then
                MyBase.Tables.Add(New SHIPMENT_DETAILDataTable(ds.Tables("SHIPMENT_DETAIL")))
            End If
            If (Not (ds.Tables("GP_2")) Is Nothing) Then
                MyBase.Tables.Add(New GP_2DataTable(ds.Tables("GP_2")))
            End If
            If (Not (ds.Tables("GP_1")) Is Nothing) Then
                MyBase.Tables.Add(New GP_1DataTable(ds.Tables("GP_1")))
            End If
            If (Not (ds.Tables("ACCOUNT_PERIOD")) Is Nothing) Then
                MyBase.Tables.Add(New ACCOUNT_PERIODDataTable(ds.Tables("ACCOUNT_PERIOD")))
            End If
            If (Not (ds.Tables("TORSATRA_GROSS_PROFIT")) Is Nothing) Then
                MyBase.Tables.Add(New DW_GROSS_PROFITDataTable(ds.Tables("TORSATRA_GROSS_PROFIT")))
            End If
            If (Not (ds.Tables("DW_GROSS_PROFIT_SUMMARY")) Is Nothing) Then
                MyBase.Tables.Add(New DW_GROSS_PROFIT_SUMMARYDataTable(ds.Tables("DW_GROSS_PROFIT_SUMMARY")))
            End If
            If (Not (ds.Tables("SHIPTO_INFO")) Is Nothing) Then
                MyBase.Tables.Add(New SHIPTO_INFODataTable(ds.Tables("SHIPTO_INFO")))
            End If
            If (Not (ds.Tables("GP_MFG")) Is Nothing) Then
                MyBase.Tables.Add(New GP_MFGDataTable(ds.Tables("GP_MFG")))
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
    Public ReadOnly Property CURRENCY() As CURRENCYDataTable
        Get
            Return Me.tableCURRENCY
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property SHIPMENT_DETAIL() As SHIPMENT_DETAILDataTable
        Get
            Return Me.tableSHIPMENT_DETAIL
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property GP_2() As GP_2DataTable
        Get
            Return Me.tableGP_2
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property GP_1() As GP_1DataTable
        Get
            Return Me.tableGP_1
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property ACCOUNT_PERIOD() As ACCOUNT_PERIODDataTable
        Get
            Return Me.tableACCOUNT_PERIOD
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property TORSATRA_GROSS_PROFIT() As DW_GROSS_PROFITDataTable
        Get
            Return Me.tableDW_GROSS_PROFIT
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property DW_GROSS_PROFIT_SUMMARY() As DW_GROSS_PROFIT_SUMMARYDataTable
        Get
            Return Me.tableDW_GROSS_PROFIT_SUMMARY
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property SHIPTO_INFO() As SHIPTO_INFODataTable
        Get
            Return Me.tableSHIPTO_INFO
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property GP_MFG() As GP_MFGDataTable
        Get
            Return Me.tableGP_MFG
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
        Dim cln As DsGP = CType(MyBase.Clone,DsGP)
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
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet
            ds.ReadXml(reader)
            If (Not (ds.Tables("CURRENCY")) Is Nothing) Then
                MyBase.Tables.Add(New CURRENCYDataTable(ds.Tables("CURRENCY")))
            End If
            If (Not (ds.Tables("SHIPMENT_DETAIL")) Is Nothing) Then
                MyBase.Tables.Add(New SHIPMENT_DETAILDataTable(ds.Tables("SHIPMENT_DETAIL")))
            End If
            If (Not (ds.Tables("GP_2")) Is Nothing) Then
                MyBase.Tables.Add(New GP_2DataTable(ds.Tables("GP_2")))
            End If
            If (Not (ds.Tables("GP_1")) Is Nothing) Then
                MyBase.Tables.Add(New GP_1DataTable(ds.Tables("GP_1")))
            End If
            If (Not (ds.Tables("ACCOUNT_PERIOD")) Is Nothing) Then
                MyBase.Tables.Add(New ACCOUNT_PERIODDataTable(ds.Tables("ACCOUNT_PERIOD")))
            End If
            If (Not (ds.Tables("TORSATRA_GROSS_PROFIT")) Is Nothing) Then
                MyBase.Tables.Add(New DW_GROSS_PROFITDataTable(ds.Tables("TORSATRA_GROSS_PROFIT")))
            End If
            If (Not (ds.Tables("DW_GROSS_PROFIT_SUMMARY")) Is Nothing) Then
                MyBase.Tables.Add(New DW_GROSS_PROFIT_SUMMARYDataTable(ds.Tables("DW_GROSS_PROFIT_SUMMARY")))
            End If
            If (Not (ds.Tables("SHIPTO_INFO")) Is Nothing) Then
                MyBase.Tables.Add(New SHIPTO_INFODataTable(ds.Tables("SHIPTO_INFO")))
            End If
            If (Not (ds.Tables("GP_MFG")) Is Nothing) Then
                MyBase.Tables.Add(New GP_MFGDataTable(ds.Tables("GP_MFG")))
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
        Dim stream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream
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
        Me.tableCURRENCY = CType(MyBase.Tables("CURRENCY"),CURRENCYDataTable)
        If (initTable = true) Then
            If (Not (Me.tableCURRENCY) Is Nothing) Then
                Me.tableCURRENCY.InitVars
            End If
        End If
        Me.tableSHIPMENT_DETAIL = CType(MyBase.Tables("SHIPMENT_DETAIL"),SHIPMENT_DETAILDataTable)
        If (initTable = true) Then
            If (Not (Me.tableSHIPMENT_DETAIL) Is Nothing) Then
                Me.tableSHIPMENT_DETAIL.InitVars
            End If
        End If
        Me.tableGP_2 = CType(MyBase.Tables("GP_2"),GP_2DataTable)
        If (initTable = true) Then
            If (Not (Me.tableGP_2) Is Nothing) Then
                Me.tableGP_2.InitVars
            End If
        End If
        Me.tableGP_1 = CType(MyBase.Tables("GP_1"),GP_1DataTable)
        If (initTable = true) Then
            If (Not (Me.tableGP_1) Is Nothing) Then
                Me.tableGP_1.InitVars
            End If
        End If
        Me.tableACCOUNT_PERIOD = CType(MyBase.Tables("ACCOUNT_PERIOD"),ACCOUNT_PERIODDataTable)
        If (initTable = true) Then
            If (Not (Me.tableACCOUNT_PERIOD) Is Nothing) Then
                Me.tableACCOUNT_PERIOD.InitVars
            End If
        End If
        Me.tableDW_GROSS_PROFIT = CType(MyBase.Tables("TORSATRA_GROSS_PROFIT"),DW_GROSS_PROFITDataTable)
        If (initTable = true) Then
            If (Not (Me.tableDW_GROSS_PROFIT) Is Nothing) Then
                Me.tableDW_GROSS_PROFIT.InitVars
            End If
        End If
        Me.tableDW_GROSS_PROFIT_SUMMARY = CType(MyBase.Tables("DW_GROSS_PROFIT_SUMMARY"),DW_GROSS_PROFIT_SUMMARYDataTable)
        If (initTable = true) Then
            If (Not (Me.tableDW_GROSS_PROFIT_SUMMARY) Is Nothing) Then
                Me.tableDW_GROSS_PROFIT_SUMMARY.InitVars
            End If
        End If
        Me.tableSHIPTO_INFO = CType(MyBase.Tables("SHIPTO_INFO"),SHIPTO_INFODataTable)
        If (initTable = true) Then
            If (Not (Me.tableSHIPTO_INFO) Is Nothing) Then
                Me.tableSHIPTO_INFO.InitVars
            End If
        End If
        Me.tableGP_MFG = CType(MyBase.Tables("GP_MFG"),GP_MFGDataTable)
        If (initTable = true) Then
            If (Not (Me.tableGP_MFG) Is Nothing) Then
                Me.tableGP_MFG.InitVars
            End If
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Sub InitClass()
        Me.DataSetName = "DsGP"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/DsGP.xsd"
        Me.EnforceConstraints = true
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        Me.tableCURRENCY = New CURRENCYDataTable
        MyBase.Tables.Add(Me.tableCURRENCY)
        Me.tableSHIPMENT_DETAIL = New SHIPMENT_DETAILDataTable
        MyBase.Tables.Add(Me.tableSHIPMENT_DETAIL)
        Me.tableGP_2 = New GP_2DataTable(false)
        MyBase.Tables.Add(Me.tableGP_2)
        Me.tableGP_1 = New GP_1DataTable(false)
        MyBase.Tables.Add(Me.tableGP_1)
        Me.tableACCOUNT_PERIOD = New ACCOUNT_PERIODDataTable
        MyBase.Tables.Add(Me.tableACCOUNT_PERIOD)
        Me.tableDW_GROSS_PROFIT = New DW_GROSS_PROFITDataTable(false)
        MyBase.Tables.Add(Me.tableDW_GROSS_PROFIT)
        Me.tableDW_GROSS_PROFIT_SUMMARY = New DW_GROSS_PROFIT_SUMMARYDataTable
        MyBase.Tables.Add(Me.tableDW_GROSS_PROFIT_SUMMARY)
        Me.tableSHIPTO_INFO = New SHIPTO_INFODataTable
        MyBase.Tables.Add(Me.tableSHIPTO_INFO)
        Me.tableGP_MFG = New GP_MFGDataTable(false)
        MyBase.Tables.Add(Me.tableGP_MFG)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Function ShouldSerializeCURRENCY() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Function ShouldSerializeSHIPMENT_DETAIL() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Function ShouldSerializeGP_2() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Function ShouldSerializeGP_1() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Function ShouldSerializeACCOUNT_PERIOD() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Function ShouldSerializeTORSATRA_GROSS_PROFIT() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Function ShouldSerializeDW_GROSS_PROFIT_SUMMARY() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Function ShouldSerializeSHIPTO_INFO() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Function ShouldSerializeGP_MFG() As Boolean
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
        Dim ds As DsGP = New DsGP
        Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType
        Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence
        Dim any As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream
            Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream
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
        Me.GP_2.INV_LN_AMNT_SELECTED_CURColumn.Expression = "INV_LN_AMNT * FX_FOR_REPORTING_CURR"
        Me.GP_1.DIST_NET_COSTColumn.Expression = "DIST_COST-PRIOR_DIST_COST"
        Me.GP_1.DIST_NET_MATERIALColumn.Expression = "DIST_MATERIAL_COST - PRIOR_DIST_MATERIAL"
        Me.GP_1.DIST_NET_LABORColumn.Expression = "DIST_LABOR_COST - PRIOR_DIST_LABOR"
        Me.GP_1.DIST_NET_BURDENColumn.Expression = "DIST_BURDEN_COST - PRIOR_DIST_BURDEN"
        Me.GP_1.DIST_NET_SERVICEColumn.Expression = "DIST_SERVICE_COST - PRIOR_DIST_SERVICE"
        Me.TORSATRA_GROSS_PROFIT.GPColumn.Expression = "SALES_AMOUNT-COST"
        Me.TORSATRA_GROSS_PROFIT.GP_PERCENTColumn.Expression = "iif (SALES_AMOUNT<>0,(SALES_AMOUNT-COST)/SALES_AMOUNT,0)"
        Me.GP_MFG.TOTAL_COSTColumn.Expression = "ACT_MATERIAL_COST + ACT_LABOR_COST + ACT_BURDEN_COST + ACT_SERVICE_COST"
        Me.GP_MFG.GrossProfitAmountColumn.Expression = "SalesAmount - TOTAL_COST"
    End Sub
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Delegate Sub CURRENCYRowChangeEventHandler(ByVal sender As Object, ByVal e As CURRENCYRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Delegate Sub SHIPMENT_DETAILRowChangeEventHandler(ByVal sender As Object, ByVal e As SHIPMENT_DETAILRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Delegate Sub GP_2RowChangeEventHandler(ByVal sender As Object, ByVal e As GP_2RowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Delegate Sub GP_1RowChangeEventHandler(ByVal sender As Object, ByVal e As GP_1RowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Delegate Sub ACCOUNT_PERIODRowChangeEventHandler(ByVal sender As Object, ByVal e As ACCOUNT_PERIODRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Delegate Sub DW_GROSS_PROFITRowChangeEventHandler(ByVal sender As Object, ByVal e As DW_GROSS_PROFITRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Delegate Sub DW_GROSS_PROFIT_SUMMARYRowChangeEventHandler(ByVal sender As Object, ByVal e As DW_GROSS_PROFIT_SUMMARYRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Delegate Sub SHIPTO_INFORowChangeEventHandler(ByVal sender As Object, ByVal e As SHIPTO_INFORowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Delegate Sub GP_MFGRowChangeEventHandler(ByVal sender As Object, ByVal e As GP_MFGRowChangeEvent)
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class CURRENCYDataTable
        Inherits Global.System.Data.TypedTableBase(Of CURRENCYRow)
        
        Private columnID As Global.System.Data.DataColumn
        
        Private columnNAME As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "CURRENCY"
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
        Public ReadOnly Property IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property NAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNAME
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As CURRENCYRow
            Get
                Return CType(Me.Rows(index),CURRENCYRow)
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event CURRENCYRowChanging As CURRENCYRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event CURRENCYRowChanged As CURRENCYRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event CURRENCYRowDeleting As CURRENCYRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event CURRENCYRowDeleted As CURRENCYRowChangeEventHandler
        
    End Class
    
End Class
