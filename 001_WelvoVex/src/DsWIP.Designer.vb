Option Strict Off
Option Explicit On

<Global.System.Serializable(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.ComponentModel.ToolboxItem(true),  _
 Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedDataSetSchema"),  _
 Global.System.Xml.Serialization.XmlRootAttribute("DsWIP"),  _
 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.DataSet")>  _
Partial Public Class DsWIP
    Inherits Global.System.Data.DataSet
    
    Private tableWIP_CALC As WIP_CALCDataTable
    
    Private tableTRX_DETAILS As TRX_DETAILSDataTable
    
    Private tableLT_DETAILS As LT_DETAILSDataTable
    
    Private tableINVOICES_DETAILS As INVOICES_DETAILSDataTable
    
    Private tableSERVICE_RECEIPT_DETAILS As SERVICE_RECEIPT_DETAILSDataTable
    
    Private tableWIP_BALANCE As WIP_BALANCEDataTable
    
    Private tableWIP_EVOL As WIP_EVOLDataTable
    
    Private tableSPLIT_TRANS_FROM As SPLIT_TRANS_FROMDataTable
    
    Private tableSPLIT_TRANS_TO As SPLIT_TRANS_TODataTable
    
    Private tableWIP_BALANCE_BY_GL As WIP_BALANCE_BY_GLDataTable
    
    Private tableGL_TRANS_DETAILS As GL_TRANS_DETAILSDataTable
    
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
            If (Not (ds.Tables("WIP_CALC")) Is Nothing) Then
                MyBase.Tables.Add(New WIP_CALCDataTable(ds.Tables("WIP_CALC")))
            End If
            If (Not (ds.Tables("TRX_DETAILS")) Is Nothing) Then
                MyBase.Tables.Add(New TRX_DETAILSDataTable(ds.Tables("TRX_DETAILS")))
            End If
            If (Not (ds.Tables("LT_DETAILS")) Is Nothing) Then
                MyBase.Tables.Add(New LT_DETAILSDataTable(ds.Tables("LT_DETAILS")))
            End If
            If (Not (ds.Tables("INVOICES_DETAILS")) Is Nothing) Then
                MyBase.Tables.Add(New INVOICES_DETAILSDataTable(ds.Tables("INVOICES_DETAILS")))
            End If
            If (Not (ds.Tables("SERVICE_RECEIPT_DETAILS")) Is Nothing) Then
                MyBase.Tables.Add(New SERVICE_RECEIPT_DETAILSDataTable(ds.Tables("SERVICE_RECEIPT_DETAILS")))
            End If
            If (Not (ds.Tables("WIP_BALANCE")) Is Nothing) Then
                MyBase.Tables.Add(New WIP_BALANCEDataTable(ds.Tables("WIP_BALANCE")))
            End If
            If (Not (ds.Tables("WIP_EVOL")) Is Nothing) Then
                MyBase.Tables.Add(New WIP_EVOLDataTable(ds.Tables("WIP_EVOL")))
            End If
            If (Not (ds.Tables("SPLIT_TRANS_FROM")) Is Nothing) Then
                MyBase.Tables.Add(New SPLIT_TRANS_FROMDataTable(ds.Tables("SPLIT_TRANS_FROM")))
            End If
            If (Not (ds.Tables("SPLIT_TRANS_TO")) Is Nothing) Then
                MyBase.Tables.Add(New SPLIT_TRANS_TODataTable(ds.Tables("SPLIT_TRANS_TO")))
            End If
            If (Not (ds.Tables("WIP_BALANCE_BY_GL")) Is Nothing) Then
                MyBase.Tables.Add(New WIP_BALANCE_BY_GLDataTable(ds.Tables("WIP_BALANCE_BY_GL")))
            End If
            If (Not (ds.Tables("GL_TRANS_DETAILS")) Is Nothing) Then
                MyBase.Tables.Add(New GL_TRANS_DETAILSDataTable(ds.Tables("GL_TRANS_DETAILS")))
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
    Public ReadOnly Property WIP_CALC() As WIP_CALCDataTable
        Get
            Return Me.tableWIP_CALC
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property TRX_DETAILS() As TRX_DETAILSDataTable
        Get
            Return Me.tableTRX_DETAILS
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property LT_DETAILS() As LT_DETAILSDataTable
        Get
            Return Me.tableLT_DETAILS
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property INVOICES_DETAILS() As INVOICES_DETAILSDataTable
        Get
            Return Me.tableINVOICES_DETAILS
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property SERVICE_RECEIPT_DETAILS() As SERVICE_RECEIPT_DETAILSDataTable
        Get
            Return Me.tableSERVICE_RECEIPT_DETAILS
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property WIP_BALANCE() As WIP_BALANCEDataTable
        Get
            Return Me.tableWIP_BALANCE
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property WIP_EVOL() As WIP_EVOLDataTable
        Get
            Return Me.tableWIP_EVOL
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property SPLIT_TRANS_FROM() As SPLIT_TRANS_FROMDataTable
        Get
            Return Me.tableSPLIT_TRANS_FROM
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property SPLIT_TRANS_TO() As SPLIT_TRANS_TODataTable
        Get
            Return Me.tableSPLIT_TRANS_TO
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property WIP_BALANCE_BY_GL() As WIP_BALANCE_BY_GLDataTable
        Get
            Return Me.tableWIP_BALANCE_BY_GL
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property GL_TRANS_DETAILS() As GL_TRANS_DETAILSDataTable
        Get
            Return Me.tableGL_TRANS_DETAILS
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
        Dim cln As DsWIP = CType(MyBase.Clone,DsWIP)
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
            If (Not (ds.Tables("WIP_CALC")) Is Nothing) Then
                MyBase.Tables.Add(New WIP_CALCDataTable(ds.Tables("WIP_CALC")))
            End If
            If (Not (ds.Tables("TRX_DETAILS")) Is Nothing) Then
                MyBase.Tables.Add(New TRX_DETAILSDataTable(ds.Tables("TRX_DETAILS")))
            End If
            If (Not (ds.Tables("LT_DETAILS")) Is Nothing) Then
                MyBase.Tables.Add(New LT_DETAILSDataTable(ds.Tables("LT_DETAILS")))
            End If
            If (Not (ds.Tables("INVOICES_DETAILS")) Is Nothing) Then
                MyBase.Tables.Add(New INVOICES_DETAILSDataTable(ds.Tables("INVOICES_DETAILS")))
            End If
            If (Not (ds.Tables("SERVICE_RECEIPT_DETAILS")) Is Nothing) Then
                MyBase.Tables.Add(New SERVICE_RECEIPT_DETAILSDataTable(ds.Tables("SERVICE_RECEIPT_DETAILS")))
            End If
            If (Not (ds.Tables("WIP_BALANCE")) Is Nothing) Then
                MyBase.Tables.Add(New WIP_BALANCEDataTable(ds.Tables("WIP_BALANCE")))
            End If
            If (Not (ds.Tables("WIP_EVOL")) Is Nothing) Then
                MyBase.Tables.Add(New WIP_EVOLDataTable(ds.Tables("WIP_EVOL")))
            End If
            If (Not (ds.Tables("SPLIT_TRANS_FROM")) Is Nothing) Then
                MyBase.Tables.Add(New SPLIT_TRANS_FROMDataTable(ds.Tables("SPLIT_TRANS_FROM")))
            End If
            If (Not (ds.Tables("SPLIT_TRANS_TO")) Is Nothing) Then
                MyBase.Tables.Add(New SPLIT_TRANS_TODataTable(ds.Tables("SPLIT_TRANS_TO")))
            End If
            If (Not (ds.Tables("WIP_BALANCE_BY_GL")) Is Nothing) Then
                MyBase.Tables.Add(New WIP_BALANCE_BY_GLDataTable(ds.Tables("WIP_BALANCE_BY_GL")))
            End If
            If (Not (ds.Tables("GL_TRANS_DETAILS")) Is Nothing) Then
                MyBase.Tables.Add(New GL_TRANS_DETAILSDataTable(ds.Tables("GL_TRANS_DETAILS")))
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
        Me.tableWIP_CALC = CType(MyBase.Tables("WIP_CALC"),WIP_CALCDataTable)
        If (initTable = true) Then
            If (Not (Me.tableWIP_CALC) Is Nothing) Then
                Me.tableWIP_CALC.InitVars
            End If
        End If
        Me.tableTRX_DETAILS = CType(MyBase.Tables("TRX_DETAILS"),TRX_DETAILSDataTable)
        If (initTable = true) Then
            If (Not (Me.tableTRX_DETAILS) Is Nothing) Then
                Me.tableTRX_DETAILS.InitVars
            End If
        End If
        Me.tableLT_DETAILS = CType(MyBase.Tables("LT_DETAILS"),LT_DETAILSDataTable)
        If (initTable = true) Then
            If (Not (Me.tableLT_DETAILS) Is Nothing) Then
                Me.tableLT_DETAILS.InitVars
            End If
        End If
        Me.tableINVOICES_DETAILS = CType(MyBase.Tables("INVOICES_DETAILS"),INVOICES_DETAILSDataTable)
        If (initTable = true) Then
            If (Not (Me.tableINVOICES_DETAILS) Is Nothing) Then
                Me.tableINVOICES_DETAILS.InitVars
            End If
        End If
        Me.tableSERVICE_RECEIPT_DETAILS = CType(MyBase.Tables("SERVICE_RECEIPT_DETAILS"),SERVICE_RECEIPT_DETAILSDataTable)
        If (initTable = true) Then
            If (Not (Me.tableSERVICE_RECEIPT_DETAILS) Is Nothing) Then
                Me.tableSERVICE_RECEIPT_DETAILS.InitVars
            End If
        End If
        Me.tableWIP_BALANCE = CType(MyBase.Tables("WIP_BALANCE"),WIP_BALANCEDataTable)
        If (initTable = true) Then
            If (Not (Me.tableWIP_BALANCE) Is Nothing) Then
                Me.tableWIP_BALANCE.InitVars
            End If
        End If
        Me.tableWIP_EVOL = CType(MyBase.Tables("WIP_EVOL"),WIP_EVOLDataTable)
        If (initTable = true) Then
            If (Not (Me.tableWIP_EVOL) Is Nothing) Then
                Me.tableWIP_EVOL.InitVars
            End If
        End If
        Me.tableSPLIT_TRANS_FROM = CType(MyBase.Tables("SPLIT_TRANS_FROM"),SPLIT_TRANS_FROMDataTable)
        If (initTable = true) Then
            If (Not (Me.tableSPLIT_TRANS_FROM) Is Nothing) Then
                Me.tableSPLIT_TRANS_FROM.InitVars
            End If
        End If
        Me.tableSPLIT_TRANS_TO = CType(MyBase.Tables("SPLIT_TRANS_TO"),SPLIT_TRANS_TODataTable)
        If (initTable = true) Then
            If (Not (Me.tableSPLIT_TRANS_TO) Is Nothing) Then
                Me.tableSPLIT_TRANS_TO.InitVars
            End If
        End If
        Me.tableWIP_BALANCE_BY_GL = CType(MyBase.Tables("WIP_BALANCE_BY_GL"),WIP_BALANCE_BY_GLDataTable)
        If (initTable = true) Then
            If (Not (Me.tableWIP_BALANCE_BY_GL) Is Nothing) Then
                Me.tableWIP_BALANCE_BY_GL.InitVars
            End If
        End If
        Me.tableGL_TRANS_DETAILS = CType(MyBase.Tables("GL_TRANS_DETAILS"),GL_TRANS_DETAILSDataTable)
        If (initTable = true) Then
            If (Not (Me.tableGL_TRANS_DETAILS) Is Nothing) Then
                Me.tableGL_TRANS_DETAILS.InitVars
            End If
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Sub InitClass()
        Me.DataSetName = "DsWIP"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/DsWIP.xsd"
        Me.EnforceConstraints = true
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        Me.tableWIP_CALC = New WIP_CALCDataTable(false)
        MyBase.Tables.Add(Me.tableWIP_CALC)
        Me.tableTRX_DETAILS = New TRX_DETAILSDataTable(false)
        MyBase.Tables.Add(Me.tableTRX_DETAILS)
        Me.tableLT_DETAILS = New LT_DETAILSDataTable
        MyBase.Tables.Add(Me.tableLT_DETAILS)
        Me.tableINVOICES_DETAILS = New INVOICES_DETAILSDataTable
        MyBase.Tables.Add(Me.tableINVOICES_DETAILS)
        Me.tableSERVICE_RECEIPT_DETAILS = New SERVICE_RECEIPT_DETAILSDataTable
        MyBase.Tables.Add(Me.tableSERVICE_RECEIPT_DETAILS)
        Me.tableWIP_BALANCE = New WIP_BALANCEDataTable
        MyBase.Tables.Add(Me.tableWIP_BALANCE)
        Me.tableWIP_EVOL = New WIP_EVOLDataTable
        MyBase.Tables.Add(Me.tableWIP_EVOL)
        Me.tableSPLIT_TRANS_FROM = New SPLIT_TRANS_FROMDataTable
        MyBase.Tables.Add(Me.tableSPLIT_TRANS_FROM)
        Me.tableSPLIT_TRANS_TO = New SPLIT_TRANS_TODataTable
        MyBase.Tables.Add(Me.tableSPLIT_TRANS_TO)
        Me.tableWIP_BALANCE_BY_GL = New WIP_BALANCE_BY_GLDataTable(false)
        MyBase.Tables.Add(Me.tableWIP_BALANCE_BY_GL)
        Me.tableGL_TRANS_DETAILS = New GL_TRANS_DETAILSDataTable(false)
        MyBase.Tables.Add(Me.tableGL_TRANS_DETAILS)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Function ShouldSerializeWIP_CALC() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Function ShouldSerializeTRX_DETAILS() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Function ShouldSerializeLT_DETAILS() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Function ShouldSerializeINVOICES_DETAILS() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Function ShouldSerializeSERVICE_RECEIPT_DETAILS() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Function ShouldSerializeWIP_BALANCE() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Function ShouldSerializeWIP_EVOL() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Function ShouldSerializeSPLIT_TRANS_FROM() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Function ShouldSerializeSPLIT_TRANS_TO() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Function ShouldSerializeWIP_BALANCE_BY_GL() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Function ShouldSerializeGL_TRANS_DETAILS() As Boolean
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
        Dim ds As DsWIP = New DsWIP()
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
End Class
