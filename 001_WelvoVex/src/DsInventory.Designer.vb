'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Global.System.Serializable(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.ComponentModel.ToolboxItem(true),  _
 Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedDataSetSchema"),  _
 Global.System.Xml.Serialization.XmlRootAttribute("DsInventory"),  _
 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.DataSet")>  _
Partial Public Class DsInventory
    Inherits Global.System.Data.DataSet
    
    Private tableT_INV_BACKDATED As T_INV_BACKDATEDDataTable
    
    Private tableT_INVENTORY_BALANCE As T_INVENTORY_BALANCEDataTable
    
    Private tableT_POSTING_DATES As T_POSTING_DATESDataTable
    
    Private tableINVENTORY_TRANS_DETAILS As INVENTORY_TRANS_DETAILSDataTable
    
    Private tableINVENTORY_BALANCE_EVOLUTION As INVENTORY_BALANCE_EVOLUTIONDataTable
    
    Private tableCONSUMPTION As CONSUMPTIONDataTable
    
    Private tableINV_BALANCE_BY_GL As INV_BALANCE_BY_GLDataTable
    
    Private tableGL_TRANS_DETAILS As GL_TRANS_DETAILSDataTable
    
    Private tableAPPLICATION_GLOBAL As APPLICATION_GLOBALDataTable
    
    Private tableMAX_PART_ROW_ID As MAX_PART_ROW_IDDataTable
    
    Private tableSITES As SITESDataTable
    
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
            If (Not (ds.Tables("T_INV_BACKDATED")) Is Nothing) Then
                MyBase.Tables.Add(New T_INV_BACKDATEDDataTable(ds.Tables("T_INV_BACKDATED")))
            End If
            If (Not (ds.Tables("T_INVENTORY_BALANCE")) Is Nothing) Then
                MyBase.Tables.Add(New T_INVENTORY_BALANCEDataTable(ds.Tables("T_INVENTORY_BALANCE")))
            End If
            If (Not (ds.Tables("T_POSTING_DATES")) Is Nothing) Then
                MyBase.Tables.Add(New T_POSTING_DATESDataTable(ds.Tables("T_POSTING_DATES")))
            End If
            If (Not (ds.Tables("INVENTORY_TRANS_DETAILS")) Is Nothing) Then
                MyBase.Tables.Add(New INVENTORY_TRANS_DETAILSDataTable(ds.Tables("INVENTORY_TRANS_DETAILS")))
            End If
            If (Not (ds.Tables("INVENTORY_BALANCE_EVOLUTION")) Is Nothing) Then
                MyBase.Tables.Add(New INVENTORY_BALANCE_EVOLUTIONDataTable(ds.Tables("INVENTORY_BALANCE_EVOLUTION")))
            End If
            If (Not (ds.Tables("CONSUMPTION")) Is Nothing) Then
                MyBase.Tables.Add(New CONSUMPTIONDataTable(ds.Tables("CONSUMPTION")))
            End If
            If (Not (ds.Tables("INV_BALANCE_BY_GL")) Is Nothing) Then
                MyBase.Tables.Add(New INV_BALANCE_BY_GLDataTable(ds.Tables("INV_BALANCE_BY_GL")))
            End If
            If (Not (ds.Tables("GL_TRANS_DETAILS")) Is Nothing) Then
                MyBase.Tables.Add(New GL_TRANS_DETAILSDataTable(ds.Tables("GL_TRANS_DETAILS")))
            End If
            If (Not (ds.Tables("APPLICATION_GLOBAL")) Is Nothing) Then
                MyBase.Tables.Add(New APPLICATION_GLOBALDataTable(ds.Tables("APPLICATION_GLOBAL")))
            End If
            If (Not (ds.Tables("MAX_PART_ROW_ID")) Is Nothing) Then
                MyBase.Tables.Add(New MAX_PART_ROW_IDDataTable(ds.Tables("MAX_PART_ROW_ID")))
            End If
            If (Not (ds.Tables("SITES")) Is Nothing) Then
                MyBase.Tables.Add(New SITESDataTable(ds.Tables("SITES")))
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
    Public ReadOnly Property T_INV_BACKDATED() As T_INV_BACKDATEDDataTable
        Get
            Return Me.tableT_INV_BACKDATED
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property T_INVENTORY_BALANCE() As T_INVENTORY_BALANCEDataTable
        Get
            Return Me.tableT_INVENTORY_BALANCE
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property T_POSTING_DATES() As T_POSTING_DATESDataTable
        Get
            Return Me.tableT_POSTING_DATES
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property INVENTORY_TRANS_DETAILS() As INVENTORY_TRANS_DETAILSDataTable
        Get
            Return Me.tableINVENTORY_TRANS_DETAILS
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property INVENTORY_BALANCE_EVOLUTION() As INVENTORY_BALANCE_EVOLUTIONDataTable
        Get
            Return Me.tableINVENTORY_BALANCE_EVOLUTION
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property CONSUMPTION() As CONSUMPTIONDataTable
        Get
            Return Me.tableCONSUMPTION
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property INV_BALANCE_BY_GL() As INV_BALANCE_BY_GLDataTable
        Get
            Return Me.tableINV_BALANCE_BY_GL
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
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property APPLICATION_GLOBAL() As APPLICATION_GLOBALDataTable
        Get
            Return Me.tableAPPLICATION_GLOBAL
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property MAX_PART_ROW_ID() As MAX_PART_ROW_IDDataTable
        Get
            Return Me.tableMAX_PART_ROW_ID
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property SITES() As SITESDataTable
        Get
            Return Me.tableSITES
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
        Dim cln As DsInventory = CType(MyBase.Clone,DsInventory)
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
            If (Not (ds.Tables("T_INV_BACKDATED")) Is Nothing) Then
                MyBase.Tables.Add(New T_INV_BACKDATEDDataTable(ds.Tables("T_INV_BACKDATED")))
            End If
            If (Not (ds.Tables("T_INVENTORY_BALANCE")) Is Nothing) Then
                MyBase.Tables.Add(New T_INVENTORY_BALANCEDataTable(ds.Tables("T_INVENTORY_BALANCE")))
            End If
            If (Not (ds.Tables("T_POSTING_DATES")) Is Nothing) Then
                MyBase.Tables.Add(New T_POSTING_DATESDataTable(ds.Tables("T_POSTING_DATES")))
            End If
            If (Not (ds.Tables("INVENTORY_TRANS_DETAILS")) Is Nothing) Then
                MyBase.Tables.Add(New INVENTORY_TRANS_DETAILSDataTable(ds.Tables("INVENTORY_TRANS_DETAILS")))
            End If
            If (Not (ds.Tables("INVENTORY_BALANCE_EVOLUTION")) Is Nothing) Then
                MyBase.Tables.Add(New INVENTORY_BALANCE_EVOLUTIONDataTable(ds.Tables("INVENTORY_BALANCE_EVOLUTION")))
            End If
            If (Not (ds.Tables("CONSUMPTION")) Is Nothing) Then
                MyBase.Tables.Add(New CONSUMPTIONDataTable(ds.Tables("CONSUMPTION")))
            End If
            If (Not (ds.Tables("INV_BALANCE_BY_GL")) Is Nothing) Then
                MyBase.Tables.Add(New INV_BALANCE_BY_GLDataTable(ds.Tables("INV_BALANCE_BY_GL")))
            End If
            If (Not (ds.Tables("GL_TRANS_DETAILS")) Is Nothing) Then
                MyBase.Tables.Add(New GL_TRANS_DETAILSDataTable(ds.Tables("GL_TRANS_DETAILS")))
            End If
            If (Not (ds.Tables("APPLICATION_GLOBAL")) Is Nothing) Then
                MyBase.Tables.Add(New APPLICATION_GLOBALDataTable(ds.Tables("APPLICATION_GLOBAL")))
            End If
            If (Not (ds.Tables("MAX_PART_ROW_ID")) Is Nothing) Then
                MyBase.Tables.Add(New MAX_PART_ROW_IDDataTable(ds.Tables("MAX_PART_ROW_ID")))
            End If
            If (Not (ds.Tables("SITES")) Is Nothing) Then
                MyBase.Tables.Add(New SITESDataTable(ds.Tables("SITES")))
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
        Me.tableT_INV_BACKDATED = CType(MyBase.Tables("T_INV_BACKDATED"),T_INV_BACKDATEDDataTable)
        If (initTable = true) Then
            If (Not (Me.tableT_INV_BACKDATED) Is Nothing) Then
                Me.tableT_INV_BACKDATED.InitVars
            End If
        End If
        Me.tableT_INVENTORY_BALANCE = CType(MyBase.Tables("T_INVENTORY_BALANCE"),T_INVENTORY_BALANCEDataTable)
        If (initTable = true) Then
            If (Not (Me.tableT_INVENTORY_BALANCE) Is Nothing) Then
                Me.tableT_INVENTORY_BALANCE.InitVars
            End If
        End If
        Me.tableT_POSTING_DATES = CType(MyBase.Tables("T_POSTING_DATES"),T_POSTING_DATESDataTable)
        If (initTable = true) Then
            If (Not (Me.tableT_POSTING_DATES) Is Nothing) Then
                Me.tableT_POSTING_DATES.InitVars
            End If
        End If
        Me.tableINVENTORY_TRANS_DETAILS = CType(MyBase.Tables("INVENTORY_TRANS_DETAILS"),INVENTORY_TRANS_DETAILSDataTable)
        If (initTable = true) Then
            If (Not (Me.tableINVENTORY_TRANS_DETAILS) Is Nothing) Then
                Me.tableINVENTORY_TRANS_DETAILS.InitVars
            End If
        End If
        Me.tableINVENTORY_BALANCE_EVOLUTION = CType(MyBase.Tables("INVENTORY_BALANCE_EVOLUTION"),INVENTORY_BALANCE_EVOLUTIONDataTable)
        If (initTable = true) Then
            If (Not (Me.tableINVENTORY_BALANCE_EVOLUTION) Is Nothing) Then
                Me.tableINVENTORY_BALANCE_EVOLUTION.InitVars
            End If
        End If
        Me.tableCONSUMPTION = CType(MyBase.Tables("CONSUMPTION"),CONSUMPTIONDataTable)
        If (initTable = true) Then
            If (Not (Me.tableCONSUMPTION) Is Nothing) Then
                Me.tableCONSUMPTION.InitVars
            End If
        End If
        Me.tableINV_BALANCE_BY_GL = CType(MyBase.Tables("INV_BALANCE_BY_GL"),INV_BALANCE_BY_GLDataTable)
        If (initTable = true) Then
            If (Not (Me.tableINV_BALANCE_BY_GL) Is Nothing) Then
                Me.tableINV_BALANCE_BY_GL.InitVars
            End If
        End If
        Me.tableGL_TRANS_DETAILS = CType(MyBase.Tables("GL_TRANS_DETAILS"),GL_TRANS_DETAILSDataTable)
        If (initTable = true) Then
            If (Not (Me.tableGL_TRANS_DETAILS) Is Nothing) Then
                Me.tableGL_TRANS_DETAILS.InitVars
            End If
        End If
        Me.tableAPPLICATION_GLOBAL = CType(MyBase.Tables("APPLICATION_GLOBAL"),APPLICATION_GLOBALDataTable)
        If (initTable = true) Then
            If (Not (Me.tableAPPLICATION_GLOBAL) Is Nothing) Then
                Me.tableAPPLICATION_GLOBAL.InitVars
            End If
        End If
        Me.tableMAX_PART_ROW_ID = CType(MyBase.Tables("MAX_PART_ROW_ID"),MAX_PART_ROW_IDDataTable)
        If (initTable = true) Then
            If (Not (Me.tableMAX_PART_ROW_ID) Is Nothing) Then
                Me.tableMAX_PART_ROW_ID.InitVars
            End If
        End If
        Me.tableSITES = CType(MyBase.Tables("SITES"),SITESDataTable)
        If (initTable = true) Then
            If (Not (Me.tableSITES) Is Nothing) Then
                Me.tableSITES.InitVars
            End If
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Sub InitClass()
        Me.DataSetName = "DsInventory"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/DsInventory.xsd"
        Me.EnforceConstraints = false
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        Me.tableT_INV_BACKDATED = New T_INV_BACKDATEDDataTable(false)
        MyBase.Tables.Add(Me.tableT_INV_BACKDATED)
        Me.tableT_INVENTORY_BALANCE = New T_INVENTORY_BALANCEDataTable()
        MyBase.Tables.Add(Me.tableT_INVENTORY_BALANCE)
        Me.tableT_POSTING_DATES = New T_POSTING_DATESDataTable()
        MyBase.Tables.Add(Me.tableT_POSTING_DATES)
        Me.tableINVENTORY_TRANS_DETAILS = New INVENTORY_TRANS_DETAILSDataTable(false)
        MyBase.Tables.Add(Me.tableINVENTORY_TRANS_DETAILS)
        Me.tableINVENTORY_BALANCE_EVOLUTION = New INVENTORY_BALANCE_EVOLUTIONDataTable()
        MyBase.Tables.Add(Me.tableINVENTORY_BALANCE_EVOLUTION)
        Me.tableCONSUMPTION = New CONSUMPTIONDataTable(false)
        MyBase.Tables.Add(Me.tableCONSUMPTION)
        Me.tableINV_BALANCE_BY_GL = New INV_BALANCE_BY_GLDataTable(false)
        MyBase.Tables.Add(Me.tableINV_BALANCE_BY_GL)
        Me.tableGL_TRANS_DETAILS = New GL_TRANS_DETAILSDataTable(false)
        MyBase.Tables.Add(Me.tableGL_TRANS_DETAILS)
        Me.tableAPPLICATION_GLOBAL = New APPLICATION_GLOBALDataTable()
        MyBase.Tables.Add(Me.tableAPPLICATION_GLOBAL)
        Me.tableMAX_PART_ROW_ID = New MAX_PART_ROW_IDDataTable()
        MyBase.Tables.Add(Me.tableMAX_PART_ROW_ID)
        Me.tableSITES = New SITESDataTable()
        MyBase.Tables.Add(Me.tableSITES)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Function ShouldSerializeT_INV_BACKDATED() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Function ShouldSerializeT_INVENTORY_BALANCE() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Function ShouldSerializeT_POSTING_DATES() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Function ShouldSerializeINVENTORY_TRANS_DETAILS() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Function ShouldSerializeINVENTORY_BALANCE_EVOLUTION() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Function ShouldSerializeCONSUMPTION() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Function ShouldSerializeINV_BALANCE_BY_GL() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Function ShouldSerializeGL_TRANS_DETAILS() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Function ShouldSerializeAPPLICATION_GLOBAL() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Function ShouldSerializeMAX_PART_ROW_ID() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Private Function ShouldSerializeSITES() As Boolean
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
        Dim ds As DsInventory = New DsInventory()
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
