Option Strict Off
Option Explicit On

Partial Public Class DsWire
    Inherits Global.System.Data.DataSet

    Partial Public Class TORSATRA_WIRE_TRANSFER_MT103DataTable
        Inherits Global.System.Data.TypedTableBase(Of TORSATRA_WIRE_TRANSFER_MT103Row)

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Friend Sub InitVars()
            Me.columnTORSATRA_ROWID = MyBase.Columns("TORSATRA_ROWID")
            Me.columnTORSATRA_BANK_ACCOUNT_ID = MyBase.Columns("TORSATRA_BANK_ACCOUNT_ID")
            Me.columnTORSATRA_CONTROL_NO = MyBase.Columns("TORSATRA_CONTROL_NO")
            Me.columnTORSATRA_CREATED_DATE = MyBase.Columns("TORSATRA_CREATED_DATE")
            Me.columnTORSATRA_CREATED_BY = MyBase.Columns("TORSATRA_CREATED_BY")
            Me.columnTORSATRA_TOTAL_LINE_CHARS = MyBase.Columns("TORSATRA_TOTAL_LINE_CHARS")
            Me.columnTORSATRA_RECORD_TYPE = MyBase.Columns("TORSATRA_RECORD_TYPE")
            Me.columnBlock_1_SendingFinancialInstitutionInformation = MyBase.Columns("Block_1_SendingFinancialInstitutionInformation")
            Me.columnBlock_2_MessageType_Or_ReceivingFinancialInstitutionInformation = MyBase.Columns("Block_2_MessageType_Or_ReceivingFinancialInstitutionInformation")
            Me.columnBlock_3_AdditionalTagInformation = MyBase.Columns("Block_3_AdditionalTagInformation")
            Me.columnBlock_4_Beginning = MyBase.Columns("Block_4_Beginning")
            Me.columnBlock_4_Tag_20 = MyBase.Columns("Block_4_Tag_20")
            Me.columnBlock_4_Tag_21F = MyBase.Columns("Block_4_Tag_21F")
            Me.columnBlock_4_Tag_23E = MyBase.Columns("Block_4_Tag_23E")
            Me.columnBlock_4_Tag_32A = MyBase.Columns("Block_4_Tag_32A")
            Me.columnBlock_4_Tag_36 = MyBase.Columns("Block_4_Tag_36")
            Me.columnBlock_4_Tag_50 = MyBase.Columns("Block_4_Tag_50")
            Me.columnBlock_4_Tag_52 = MyBase.Columns("Block_4_Tag_52")
            Me.columnBlock_4_Tag_53 = MyBase.Columns("Block_4_Tag_53")
            Me.columnBlock_4_Tag_56 = MyBase.Columns("Block_4_Tag_56")
            Me.columnBlock_4_Tag_57 = MyBase.Columns("Block_4_Tag_57")
            Me.columnBlock_4_Tag_59 = MyBase.Columns("Block_4_Tag_59")
            Me.columnBlock_4_Tag_70 = MyBase.Columns("Block_4_Tag_70")
            Me.columnBlock_4_Tag_71A = MyBase.Columns("Block_4_Tag_71A")
            Me.columnBlock_4_End = MyBase.Columns("Block_4_End")
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Private Sub InitClass()
            Me.columnTORSATRA_ROWID = New Global.System.Data.DataColumn("TORSATRA_ROWID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTORSATRA_ROWID)
            Me.columnTORSATRA_BANK_ACCOUNT_ID = New Global.System.Data.DataColumn("TORSATRA_BANK_ACCOUNT_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTORSATRA_BANK_ACCOUNT_ID)
            Me.columnTORSATRA_CONTROL_NO = New Global.System.Data.DataColumn("TORSATRA_CONTROL_NO", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTORSATRA_CONTROL_NO)
            Me.columnTORSATRA_CREATED_DATE = New Global.System.Data.DataColumn("TORSATRA_CREATED_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTORSATRA_CREATED_DATE)
            Me.columnTORSATRA_CREATED_BY = New Global.System.Data.DataColumn("TORSATRA_CREATED_BY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTORSATRA_CREATED_BY)
            Me.columnTORSATRA_TOTAL_LINE_CHARS = New Global.System.Data.DataColumn("TORSATRA_TOTAL_LINE_CHARS", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTORSATRA_TOTAL_LINE_CHARS)
            Me.columnTORSATRA_RECORD_TYPE = New Global.System.Data.DataColumn("TORSATRA_RECORD_TYPE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTORSATRA_RECORD_TYPE)
            Me.columnBlock_1_SendingFinancialInstitutionInformation = New Global.System.Data.DataColumn("Block_1_SendingFinancialInstitutionInformation", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBlock_1_SendingFinancialInstitutionInformation)
            Me.columnBlock_2_MessageType_Or_ReceivingFinancialInstitutionInformation = New Global.System.Data.DataColumn("Block_2_MessageType_Or_ReceivingFinancialInstitutionInformation", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBlock_2_MessageType_Or_ReceivingFinancialInstitutionInformation)
            Me.columnBlock_3_AdditionalTagInformation = New Global.System.Data.DataColumn("Block_3_AdditionalTagInformation", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBlock_3_AdditionalTagInformation)
            Me.columnBlock_4_Beginning = New Global.System.Data.DataColumn("Block_4_Beginning", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBlock_4_Beginning)
            Me.columnBlock_4_Tag_20 = New Global.System.Data.DataColumn("Block_4_Tag_20", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBlock_4_Tag_20)
            Me.columnBlock_4_Tag_21F = New Global.System.Data.DataColumn("Block_4_Tag_21F", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBlock_4_Tag_21F)
            Me.columnBlock_4_Tag_23E = New Global.System.Data.DataColumn("Block_4_Tag_23E", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBlock_4_Tag_23E)
            Me.columnBlock_4_Tag_32A = New Global.System.Data.DataColumn("Block_4_Tag_32A", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBlock_4_Tag_32A)
            Me.columnBlock_4_Tag_36 = New Global.System.Data.DataColumn("Block_4_Tag_36", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBlock_4_Tag_36)
            Me.columnBlock_4_Tag_50 = New Global.System.Data.DataColumn("Block_4_Tag_50", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBlock_4_Tag_50)
            Me.columnBlock_4_Tag_52 = New Global.System.Data.DataColumn("Block_4_Tag_52", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBlock_4_Tag_52)
            Me.columnBlock_4_Tag_53 = New Global.System.Data.DataColumn("Block_4_Tag_53", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBlock_4_Tag_53)
            Me.columnBlock_4_Tag_56 = New Global.System.Data.DataColumn("Block_4_Tag_56", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBlock_4_Tag_56)
            Me.columnBlock_4_Tag_57 = New Global.System.Data.DataColumn("Block_4_Tag_57", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBlock_4_Tag_57)
            Me.columnBlock_4_Tag_59 = New Global.System.Data.DataColumn("Block_4_Tag_59", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBlock_4_Tag_59)
            Me.columnBlock_4_Tag_70 = New Global.System.Data.DataColumn("Block_4_Tag_70", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBlock_4_Tag_70)
            Me.columnBlock_4_Tag_71A = New Global.System.Data.DataColumn("Block_4_Tag_71A", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBlock_4_Tag_71A)
            Me.columnBlock_4_End = New Global.System.Data.DataColumn("Block_4_End", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBlock_4_End)
            Me.columnTORSATRA_ROWID.AutoIncrement = True
            Me.columnTORSATRA_ROWID.AutoIncrementSeed = -1
            Me.columnTORSATRA_ROWID.AutoIncrementStep = -1
            Me.columnTORSATRA_ROWID.AllowDBNull = False
            Me.columnTORSATRA_ROWID.ReadOnly = True
            Me.columnTORSATRA_BANK_ACCOUNT_ID.AllowDBNull = False
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Function NewTORSATRA_WIRE_TRANSFER_MT103Row() As TORSATRA_WIRE_TRANSFER_MT103Row
            Return CType(Me.NewRow, TORSATRA_WIRE_TRANSFER_MT103Row)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New TORSATRA_WIRE_TRANSFER_MT103Row(builder)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(TORSATRA_WIRE_TRANSFER_MT103Row)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.TORSATRA_WIRE_TRANSFER_MT103RowChangedEvent) Is Nothing) Then
                RaiseEvent TORSATRA_WIRE_TRANSFER_MT103RowChanged(Me, New TORSATRA_WIRE_TRANSFER_MT103RowChangeEvent(CType(e.Row, TORSATRA_WIRE_TRANSFER_MT103Row), e.Action))
            End If
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.TORSATRA_WIRE_TRANSFER_MT103RowChangingEvent) Is Nothing) Then
                RaiseEvent TORSATRA_WIRE_TRANSFER_MT103RowChanging(Me, New TORSATRA_WIRE_TRANSFER_MT103RowChangeEvent(CType(e.Row, TORSATRA_WIRE_TRANSFER_MT103Row), e.Action))
            End If
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.TORSATRA_WIRE_TRANSFER_MT103RowDeletedEvent) Is Nothing) Then
                RaiseEvent TORSATRA_WIRE_TRANSFER_MT103RowDeleted(Me, New TORSATRA_WIRE_TRANSFER_MT103RowChangeEvent(CType(e.Row, TORSATRA_WIRE_TRANSFER_MT103Row), e.Action))
            End If
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.TORSATRA_WIRE_TRANSFER_MT103RowDeletingEvent) Is Nothing) Then
                RaiseEvent TORSATRA_WIRE_TRANSFER_MT103RowDeleting(Me, New TORSATRA_WIRE_TRANSFER_MT103RowChangeEvent(CType(e.Row, TORSATRA_WIRE_TRANSFER_MT103Row), e.Action))
            End If
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Sub RemoveTORSATRA_WIRE_TRANSFER_MT103Row(ByVal row As TORSATRA_WIRE_TRANSFER_MT103Row)
            Me.Rows.Remove(row)
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As DsWire = New DsWire()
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
            attribute2.FixedValue = "TORSATRA_WIRE_TRANSFER_MT103DataTable"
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
    End Class

    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class CASH_DISBURSEMENTRow
        Inherits Global.System.Data.DataRow

        Private tableCASH_DISBURSEMENT As CASH_DISBURSEMENTDataTable

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableCASH_DISBURSEMENT = CType(Me.Table, CASH_DISBURSEMENTDataTable)
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Property BANK_ACCOUNT_ID() As String
            Get
                Return CType(Me(Me.tableCASH_DISBURSEMENT.BANK_ACCOUNT_IDColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.tableCASH_DISBURSEMENT.BANK_ACCOUNT_IDColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Property CURRENCY_ID() As String
            Get
                Return CType(Me(Me.tableCASH_DISBURSEMENT.CURRENCY_IDColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.tableCASH_DISBURSEMENT.CURRENCY_IDColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Property CONTROL_NO() As Integer
            Get
                Return CType(Me(Me.tableCASH_DISBURSEMENT.CONTROL_NOColumn), Integer)
            End Get
            Set(ByVal value As Integer)
                Me(Me.tableCASH_DISBURSEMENT.CONTROL_NOColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Property VENDOR_ID() As String
            Get
                Try
                    Return CType(Me(Me.tableCASH_DISBURSEMENT.VENDOR_IDColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VENDOR_ID' in table 'CASH_DISBURSEMENT' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableCASH_DISBURSEMENT.VENDOR_IDColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Property PAYEE_NAME() As String
            Get
                Try
                    Return CType(Me(Me.tableCASH_DISBURSEMENT.PAYEE_NAMEColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PAYEE_NAME' in table 'CASH_DISBURSEMENT' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableCASH_DISBURSEMENT.PAYEE_NAMEColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Property ADDR_1() As String
            Get
                Try
                    Return CType(Me(Me.tableCASH_DISBURSEMENT.ADDR_1Column), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ADDR_1' in table 'CASH_DISBURSEMENT' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableCASH_DISBURSEMENT.ADDR_1Column) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Property ADDR_2() As String
            Get
                Try
                    Return CType(Me(Me.tableCASH_DISBURSEMENT.ADDR_2Column), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ADDR_2' in table 'CASH_DISBURSEMENT' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableCASH_DISBURSEMENT.ADDR_2Column) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Property ADDR_3() As String
            Get
                Try
                    Return CType(Me(Me.tableCASH_DISBURSEMENT.ADDR_3Column), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ADDR_3' in table 'CASH_DISBURSEMENT' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableCASH_DISBURSEMENT.ADDR_3Column) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Property CITY() As String
            Get
                Try
                    Return CType(Me(Me.tableCASH_DISBURSEMENT.CITYColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CITY' in table 'CASH_DISBURSEMENT' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableCASH_DISBURSEMENT.CITYColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Property [STATE]() As String
            Get
                Try
                    Return CType(Me(Me.tableCASH_DISBURSEMENT.STATEColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STATE' in table 'CASH_DISBURSEMENT' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableCASH_DISBURSEMENT.STATEColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Property ZIPCODE() As String
            Get
                Try
                    Return CType(Me(Me.tableCASH_DISBURSEMENT.ZIPCODEColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ZIPCODE' in table 'CASH_DISBURSEMENT' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableCASH_DISBURSEMENT.ZIPCODEColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Property COUNTRY() As String
            Get
                Try
                    Return CType(Me(Me.tableCASH_DISBURSEMENT.COUNTRYColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'COUNTRY' in table 'CASH_DISBURSEMENT' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableCASH_DISBURSEMENT.COUNTRYColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Property VEND_BANK_ACCT_ID() As String
            Get
                Try
                    Return CType(Me(Me.tableCASH_DISBURSEMENT.VEND_BANK_ACCT_IDColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VEND_BANK_ACCT_ID' in table 'CASH_DISBURSEMENT' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableCASH_DISBURSEMENT.VEND_BANK_ACCT_IDColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Property CHECK_NO() As Integer
            Get
                Try
                    Return CType(Me(Me.tableCASH_DISBURSEMENT.CHECK_NOColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CHECK_NO' in table 'CASH_DISBURSEMENT' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tableCASH_DISBURSEMENT.CHECK_NOColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Property AMOUNT() As Decimal
            Get
                Return CType(Me(Me.tableCASH_DISBURSEMENT.AMOUNTColumn), Decimal)
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableCASH_DISBURSEMENT.AMOUNTColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Property CHECK_DATE() As Date
            Get
                Return CType(Me(Me.tableCASH_DISBURSEMENT.CHECK_DATEColumn), Date)
            End Get
            Set(ByVal value As Date)
                Me(Me.tableCASH_DISBURSEMENT.CHECK_DATEColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")> _
        Public Property PAYMENT_BATCH_NO() As Integer
            Get
                Try
                    Return CType(Me(Me.tableCASH_DISBURSEMENT.PAYMENT_BATCH_NOColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PAYMENT_BATCH_NO' in table 'CASH_DISBURSEMENT' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tableCASH_DISBURSEMENT.PAYMENT_BATCH_NOColumn) = value
            End Set
        End Property

    End Class


End Class
