Option Strict Off
Option Explicit On

'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Global.System.Serializable(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.ComponentModel.ToolboxItem(true),  _
 Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedDataSetSchema"),  _
 Global.System.Xml.Serialization.XmlRootAttribute("DsACH"),  _
 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.DataSet")>  _
Partial Public Class DsACH
    Inherits Global.System.Data.DataSet
    
    Private tableTORSATRA_ACH As TORSATRA_ACHDataTable

    Private tableCASH_DISBURSEMENT As CASH_DISBURSEMENTDataTable

    Private tableTORSATRA_IAT As TORSATRA_IATDataTable

    Private tableTORSATRA_EFT80 As TORSATRA_EFT80DataTable

    Private tableTORSATRA_WIRE_TRANSFER_MT103 As TORSATRA_WIRE_TRANSFER_MT103DataTable

    Private tableTORSATRA_EFT1464 As TORSATRA_EFT1464DataTable

    Private _schemaSerializationMode As Global.System.Data.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema


    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
    Public Sub New()
        MyBase.New()
        Me.BeginInit()
        Me.InitClass()
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged

        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler

        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler

        Me.EndInit()
    End Sub


    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
    Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context, False)

        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged

            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1

            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1

            Return
        End If

        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)), String)


        If (Me.DetermineSchemaSerializationMode(info, context) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As New Global.System.Data.DataSet()
            ds.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))

            If (Not (ds.Tables("TORSATRA_ACH")) Is Nothing) Then
                MyBase.Tables.Add(New TORSATRA_ACHDataTable(ds.Tables("TORSATRA_ACH")))
            End If

            If (Not (ds.Tables("CASH_DISBURSEMENT")) Is Nothing) Then
                MyBase.Tables.Add(New CASH_DISBURSEMENTDataTable(ds.Tables("CASH_DISBURSEMENT")))
            End If

            If (Not (ds.Tables("TORSATRA_IAT")) Is Nothing) Then
                MyBase.Tables.Add(New TORSATRA_IATDataTable(ds.Tables("TORSATRA_IAT")))
            End If

            If (Not (ds.Tables("TORSATRA_EFT80")) Is Nothing) Then
                MyBase.Tables.Add(New TORSATRA_EFT80DataTable(ds.Tables("TORSATRA_EFT80")))
            End If

            If (Not (ds.Tables("TORSATRA_WIRE_TRANSFER_MT103")) Is Nothing) Then
                MyBase.Tables.Add(New TORSATRA_WIRE_TRANSFER_MT103DataTable(ds.Tables("TORSATRA_WIRE_TRANSFER_MT103")))
            End If

            If (Not (ds.Tables("TORSATRA_EFT1464")) Is Nothing) Then
                MyBase.Tables.Add(New TORSATRA_EFT1464DataTable(ds.Tables("TORSATRA_EFT1464")))
            End If

            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, False, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            Me.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
        End If

        Me.GetSerializationData(info, context)

        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged

        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler

        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub


    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"), _
     Global.System.ComponentModel.Browsable(False), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property TORSATRA_ACH() As TORSATRA_ACHDataTable
        Get
            Return Me.tableTORSATRA_ACH
        End Get
    End Property


    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"), _
     Global.System.ComponentModel.Browsable(False), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property CASH_DISBURSEMENT() As CASH_DISBURSEMENTDataTable
        Get
            Return Me.tableCASH_DISBURSEMENT
        End Get
    End Property


    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"), _
     Global.System.ComponentModel.Browsable(False), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property TORSATRA_IAT() As TORSATRA_IATDataTable
        Get
            Return Me.tableTORSATRA_IAT
        End Get
    End Property


    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"), _
     Global.System.ComponentModel.Browsable(False), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property TORSATRA_EFT80() As TORSATRA_EFT80DataTable
        Get
            Return Me.tableTORSATRA_EFT80
        End Get
    End Property


    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"), _
     Global.System.ComponentModel.Browsable(False), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property TORSATRA_WIRE_TRANSFER_MT103() As TORSATRA_WIRE_TRANSFER_MT103DataTable
        Get
            Return Me.tableTORSATRA_WIRE_TRANSFER_MT103
        End Get
    End Property


    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"), _
     Global.System.ComponentModel.Browsable(False), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property TORSATRA_EFT1464() As TORSATRA_EFT1464DataTable
        Get
            Return Me.tableTORSATRA_EFT1464
        End Get
    End Property


    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"), _
     Global.System.ComponentModel.BrowsableAttribute(True), _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As Global.System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get

        Set(ByVal value As Global.System.Data.SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property


    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"), _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Tables() As Global.System.Data.DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property


    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"), _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Relations() As Global.System.Data.DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property


    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub


    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
    Public Overrides Function Clone() As Global.System.Data.DataSet
        Dim cln As DsACH = CType(MyBase.Clone, DsACH)

        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode

        Return cln
    End Function


    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function


    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function


    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Global.System.Xml.XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset()
            Dim ds As New Global.System.Data.DataSet()
            ds.ReadXml(reader)

            If (Not (ds.Tables("TORSATRA_ACH")) Is Nothing) Then
                MyBase.Tables.Add(New TORSATRA_ACHDataTable(ds.Tables("TORSATRA_ACH")))
            End If

            If (Not (ds.Tables("CASH_DISBURSEMENT")) Is Nothing) Then
                MyBase.Tables.Add(New CASH_DISBURSEMENTDataTable(ds.Tables("CASH_DISBURSEMENT")))
            End If

            If (Not (ds.Tables("TORSATRA_IAT")) Is Nothing) Then
                MyBase.Tables.Add(New TORSATRA_IATDataTable(ds.Tables("TORSATRA_IAT")))
            End If

            If (Not (ds.Tables("TORSATRA_EFT80")) Is Nothing) Then
                MyBase.Tables.Add(New TORSATRA_EFT80DataTable(ds.Tables("TORSATRA_EFT80")))
            End If

            If (Not (ds.Tables("TORSATRA_WIRE_TRANSFER_MT103")) Is Nothing) Then
                MyBase.Tables.Add(New TORSATRA_WIRE_TRANSFER_MT103DataTable(ds.Tables("TORSATRA_WIRE_TRANSFER_MT103")))
            End If

            If (Not (ds.Tables("TORSATRA_EFT1464")) Is Nothing) Then
                MyBase.Tables.Add(New TORSATRA_EFT1464DataTable(ds.Tables("TORSATRA_EFT1464")))
            End If

            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, False, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub


    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
    Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
        Dim stream As New Global.System.IO.MemoryStream()
        Me.WriteXmlSchema(New Global.System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return Global.System.Xml.Schema.XmlSchema.Read(New Global.System.Xml.XmlTextReader(stream), Nothing)
    End Function


    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
    Friend Overloads Sub InitVars()
        Me.InitVars(True)
    End Sub


    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)

        Me.tableTORSATRA_ACH = CType(MyBase.Tables("TORSATRA_ACH"), TORSATRA_ACHDataTable)
        If (initTable = True) Then
            If (Not (Me.tableTORSATRA_ACH) Is Nothing) Then
                Me.tableTORSATRA_ACH.InitVars()
            End If
        End If

        Me.tableCASH_DISBURSEMENT = CType(MyBase.Tables("CASH_DISBURSEMENT"), CASH_DISBURSEMENTDataTable)
        If (initTable = True) Then
            If (Not (Me.tableCASH_DISBURSEMENT) Is Nothing) Then
                Me.tableCASH_DISBURSEMENT.InitVars()
            End If
        End If

        Me.tableTORSATRA_IAT = CType(MyBase.Tables("TORSATRA_IAT"), TORSATRA_IATDataTable)
        If (initTable = True) Then
            If (Not (Me.tableTORSATRA_IAT) Is Nothing) Then
                Me.tableTORSATRA_IAT.InitVars()
            End If
        End If

        Me.tableTORSATRA_EFT80 = CType(MyBase.Tables("TORSATRA_EFT80"), TORSATRA_EFT80DataTable)
        If (initTable = True) Then
            If (Not (Me.tableTORSATRA_EFT80) Is Nothing) Then
                Me.tableTORSATRA_EFT80.InitVars()
            End If
        End If

        Me.tableTORSATRA_WIRE_TRANSFER_MT103 = CType(MyBase.Tables("TORSATRA_WIRE_TRANSFER_MT103"), TORSATRA_WIRE_TRANSFER_MT103DataTable)
        If (initTable = True) Then
            If (Not (Me.tableTORSATRA_WIRE_TRANSFER_MT103) Is Nothing) Then
                Me.tableTORSATRA_WIRE_TRANSFER_MT103.InitVars()
            End If
        End If

        Me.tableTORSATRA_EFT1464 = CType(MyBase.Tables("TORSATRA_EFT1464"), TORSATRA_EFT1464DataTable)
        If (initTable = True) Then
            If (Not (Me.tableTORSATRA_EFT1464) Is Nothing) Then
                Me.tableTORSATRA_EFT1464.InitVars()
            End If
        End If
    End Sub


    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
    Private Sub InitClass()
        Me.DataSetName = "DsACH"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/DsACH.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema

        Me.tableTORSATRA_ACH = New TORSATRA_ACHDataTable()
        MyBase.Tables.Add(Me.tableTORSATRA_ACH)

        Me.tableCASH_DISBURSEMENT = New CASH_DISBURSEMENTDataTable()
        MyBase.Tables.Add(Me.tableCASH_DISBURSEMENT)

        Me.tableTORSATRA_IAT = New TORSATRA_IATDataTable()
        MyBase.Tables.Add(Me.tableTORSATRA_IAT)

        Me.tableTORSATRA_EFT80 = New TORSATRA_EFT80DataTable()
        MyBase.Tables.Add(Me.tableTORSATRA_EFT80)

        Me.tableTORSATRA_WIRE_TRANSFER_MT103 = New TORSATRA_WIRE_TRANSFER_MT103DataTable()
        MyBase.Tables.Add(Me.tableTORSATRA_WIRE_TRANSFER_MT103)

        Me.tableTORSATRA_EFT1464 = New TORSATRA_EFT1464DataTable()
        MyBase.Tables.Add(Me.tableTORSATRA_EFT1464)
    End Sub


    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
    Private Function ShouldSerializeTORSATRA_ACH() As Boolean
        Return False
    End Function


    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
    Private Function ShouldSerializeCASH_DISBURSEMENT() As Boolean
        Return False
    End Function


    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
    Private Function ShouldSerializeTORSATRA_IAT() As Boolean
        Return False
    End Function


    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
    Private Function ShouldSerializeTORSATRA_EFT80() As Boolean
        Return False
    End Function


    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
    Private Function ShouldSerializeTORSATRA_WIRE_TRANSFER_MT103() As Boolean
        Return False
    End Function


    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
    Private Function ShouldSerializeTORSATRA_EFT1464() As Boolean
        Return False
    End Function


    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = Global.System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub


    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
        Dim ds As New DsACH()
        Dim type As New Global.System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As New Global.System.Xml.Schema.XmlSchemaSequence()
        Dim any As New Global.System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As New Global.System.IO.MemoryStream()
            Dim s2 As New Global.System.IO.MemoryStream()
            Try
                Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, Global.System.Xml.Schema.XmlSchema)
                    s2.SetLength(0)
                    schema.Write(s2)
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If

                Loop
            Finally
                If (Not (s1) Is Nothing) Then
                    s1.Close()
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close()
                End If
            End Try
        End If
        xs.Add(dsSchema)
        Return type
    End Function

    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Serializable(), _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")> _
    Partial Public Class TORSATRA_ACHDataTable
        Inherits Global.System.Data.TypedTableBase(Of TORSATRA_ACHRow)

        Private columnTORSATRA_ROWID As Global.System.Data.DataColumn

        Private columnTORSATRA_BANK_ACCOUNT_ID As Global.System.Data.DataColumn

        Private columnTORSATRA_CONTROL_NO As Global.System.Data.DataColumn

        Private columnTORSATRA_CREATED_DATE As Global.System.Data.DataColumn

        Private columnTORSATRA_CREATED_BY As Global.System.Data.DataColumn

        Private columnTORSATRA_TOTAL_LINE_CHARS As Global.System.Data.DataColumn

        Private columnTORSATRA_RECORD_TYPE As Global.System.Data.DataColumn

        Private columnAll_RecordTypeCode As Global.System.Data.DataColumn

        Private columnFhr_PriorityCode As Global.System.Data.DataColumn

        Private columnFhr_ImmediateDestination As Global.System.Data.DataColumn

        Private columnFhr_ImmediateOrigin As Global.System.Data.DataColumn

        Private columnFhr_FileCreationDate As Global.System.Data.DataColumn

        Private columnFhr_FileCreationTime As Global.System.Data.DataColumn

        Private columnFhr_FileIDModifier As Global.System.Data.DataColumn

        Private columnFhr_RecordSize As Global.System.Data.DataColumn

        Private columnFhr_BlockingFactor As Global.System.Data.DataColumn

        Private columnFhr_FormatCode As Global.System.Data.DataColumn

        Private columnFhr_ImmediateDestinationName As Global.System.Data.DataColumn

        Private columnFhr_ImmediateOriginName As Global.System.Data.DataColumn

        Private columnFhr_ReferenceCode As Global.System.Data.DataColumn

        Private columnBhr_ServiceClassCode As Global.System.Data.DataColumn

        Private columnBhr_CompanyName As Global.System.Data.DataColumn

        Private columnBhr_CompanyDiscretionaryData As Global.System.Data.DataColumn

        Private columnBhr_CompanyIdentification As Global.System.Data.DataColumn

        Private columnBhr_StandardEntryClassCode As Global.System.Data.DataColumn

        Private columnBhr_CompanyEntryDescription As Global.System.Data.DataColumn

        Private columnBhr_CompanyDescriptiveDate As Global.System.Data.DataColumn

        Private columnBhr_EffectiveEntryDate As Global.System.Data.DataColumn

        Private columnBhr_SettlementDate As Global.System.Data.DataColumn

        Private columnBhr_OriginatorStatusCode As Global.System.Data.DataColumn

        Private columnBhr_OriginatingDFIIdentification As Global.System.Data.DataColumn

        Private columnBhr_BatchNumber As Global.System.Data.DataColumn

        Private columnEdr_TransactionCode As Global.System.Data.DataColumn

        Private columnEdr_ReceivingDFIIdentification As Global.System.Data.DataColumn

        Private columnEdr_CheckDigit As Global.System.Data.DataColumn

        Private columnEdr_DFIAccountNumber As Global.System.Data.DataColumn

        Private columnEdr_Amount As Global.System.Data.DataColumn

        Private columnEdr_IdentificationNumber As Global.System.Data.DataColumn

        Private columnEdr_ReceivingCompanyName As Global.System.Data.DataColumn

        Private columnEdr_DiscretionaryData As Global.System.Data.DataColumn

        Private columnEdr_AddendaRecordIndicator As Global.System.Data.DataColumn

        Private columnEdr_TraceNumber As Global.System.Data.DataColumn

        Private columnBcr_ServiceClassCode As Global.System.Data.DataColumn

        Private columnBcr_EntryAddendaCount As Global.System.Data.DataColumn

        Private columnBcr_EntryHash As Global.System.Data.DataColumn

        Private columnBcr_TotalDebitEntryDollarAmount As Global.System.Data.DataColumn

        Private columnBcr_TotalDCreditEntryDollarAmount As Global.System.Data.DataColumn

        Private columnBcr_CompanyIdentification As Global.System.Data.DataColumn

        Private columnBcr_MessageAuthenticationCode As Global.System.Data.DataColumn

        Private columnBcr_Reserved As Global.System.Data.DataColumn

        Private columnBcr_OriginatingDFIIdentification As Global.System.Data.DataColumn

        Private columnBcr_BatchNumber As Global.System.Data.DataColumn

        Private columnFcr_BatchCount As Global.System.Data.DataColumn

        Private columnFcr_BlockCount As Global.System.Data.DataColumn

        Private columnFcr_EntryAddendaCount As Global.System.Data.DataColumn

        Private columnFcr_EntryHash As Global.System.Data.DataColumn

        Private columnFcr_TotalDebitEntryDollarAmountinFile As Global.System.Data.DataColumn

        Private columnFcr_TotalCreditEntryDollarAmountinFile As Global.System.Data.DataColumn

        Private columnFcr_Reserved As Global.System.Data.DataColumn

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Sub New()
            MyBase.New()
            Me.TableName = "TORSATRA_ACH"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub


        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New()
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


        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub


        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public ReadOnly Property TORSATRA_ROWIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTORSATRA_ROWID
            End Get
        End Property


        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public ReadOnly Property TORSATRA_BANK_ACCOUNT_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTORSATRA_BANK_ACCOUNT_ID
            End Get
        End Property


        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public ReadOnly Property TORSATRA_CONTROL_NOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTORSATRA_CONTROL_NO
            End Get
        End Property


        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public ReadOnly Property TORSATRA_CREATED_DATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTORSATRA_CREATED_DATE
            End Get
        End Property


        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public ReadOnly Property TORSATRA_CREATED_BYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTORSATRA_CREATED_BY
            End Get
        End Property


        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public ReadOnly Property TORSATRA_TOTAL_LINE_CHARSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTORSATRA_TOTAL_LINE_CHARS
            End Get
        End Property


        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public ReadOnly Property TORSATRA_RECORD_TYPEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTORSATRA_RECORD_TYPE
            End Get
        End Property


        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public ReadOnly Property All_RecordTypeCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAll_RecordTypeCode
            End Get
        End Property


        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public ReadOnly Property Fhr_PriorityCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFhr_PriorityCode
            End Get
        End Property


        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public ReadOnly Property Fhr_ImmediateDestinationColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFhr_ImmediateDestination
            End Get
        End Property


        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public ReadOnly Property Fhr_ImmediateOriginColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFhr_ImmediateOrigin
            End Get
        End Property


        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public ReadOnly Property Fhr_FileCreationDateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFhr_FileCreationDate
            End Get
        End Property


        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Event TORSATRA_ACHRowChanging As TORSATRA_ACHRowChangeEventHandler

        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Event TORSATRA_ACHRowChanged As TORSATRA_ACHRowChangeEventHandler

        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Event TORSATRA_ACHRowDeleting As TORSATRA_ACHRowChangeEventHandler

        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Event TORSATRA_ACHRowDeleted As TORSATRA_ACHRowChangeEventHandler

    End Class

End Class
