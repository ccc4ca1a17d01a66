' Defines a typed dataset for ledger detail lines, centred on a DETAILS table where DEBIT, CREDIT
' and FINAL_AMNT are computed by column expressions from AMOUNT and AMOUNT_TYPE. The file also
' sets up how an AUX_ACCOUNTS table is constructed. Rows enter DETAILS through the AddDETAILSRow
' overloads, which fill a positional value array that must follow the column order built in
' InitClass. The typed column fields are shared state: InitClass creates them, InitVars rebinds
' them by name after a clone, and the accessors and expressions read them. Row change and delete
' notifications are re-raised as typed events. GetTypedTableSchema registers the dataset's schema
' in a schema set at most once, for XML serialization.
Partial Public Class DsGL
    Inherits System.Data.DataSet

    Partial Public Class DETAILSDataTable
        Inherits System.Data.TypedTableBase(Of DETAILSRow)

        ''' <summary>
        ''' Typed counterparts of the base table's row events. The OnRow overrides below raise them
        ''' with the row already cast to DETAILSRow, and only when at least one handler is attached.
        ''' </summary>
        <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public Event DETAILSRowChanging As DETAILSRowChangeEventHandler

        <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public Event DETAILSRowChanged As DETAILSRowChangeEventHandler

        <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public Event DETAILSRowDeleting As DETAILSRowChangeEventHandler

        <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public Event DETAILSRowDeleted As DETAILSRowChangeEventHandler

        ''' <summary>
        ''' The column accessors return fields assigned by InitClass or InitVars. They return
        ''' Nothing if neither has run, or if InitVars did not find the named column.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public ReadOnly Property ACCT_PERIODColumn() As System.Data.DataColumn
            Get
                Return Me.columnACCT_PERIOD
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCodeAttribute(),
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public ReadOnly Property POSTING_DATEColumn() As System.Data.DataColumn
            Get
                Return Me.columnPOSTING_DATE
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCodeAttribute(),
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public ReadOnly Property DEBITColumn() As System.Data.DataColumn
            Get
                Return Me.columnDEBIT
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCodeAttribute(),
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public ReadOnly Property CREDITColumn() As System.Data.DataColumn
            Get
                Return Me.columnCREDIT
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCodeAttribute(),
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public ReadOnly Property ENTITY_IDColumn() As System.Data.DataColumn
            Get
                Return Me.columnENTITY_ID
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCodeAttribute(),
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),
         System.ComponentModel.Browsable(False)>
        Public ReadOnly Property Count() As Integer
            Get
                ' Equals Rows.Count, so it includes rows marked deleted that have not yet been
                ' accepted, because the Rows collection keeps those until AcceptChanges.
                ' Browsable(False) keeps it out of property grids.
                Return Me.Rows.Count
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCodeAttribute(),
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public Default ReadOnly Property Item(ByVal index As Integer) As DETAILSRow
            Get
                ' The index is positional in Rows, and an out-of-range index raises from the Rows
                ' collection. The cast holds for rows this table creates, because
                ' NewRowFromBuilder builds them as DETAILSRow.
                Return CType(Me.Rows(index), DETAILSRow)
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCodeAttribute(),
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public Overloads Sub AddDETAILSRow(ByVal row As DETAILSRow)
            ' Intended for a row from NewDETAILSRow. Rows.Add raises if the row is already
            ' attached to this table or belongs to another table.
            Me.Rows.Add(row)
        End Sub

        <System.Diagnostics.DebuggerNonUserCodeAttribute(),
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public Overloads Function AddDETAILSRow(ByVal TypeNo As String, ByVal BATCH_TYPE As String, ByVal REFERENCE_OR_DOC As String, ByVal AMOUNT As Decimal, ByVal AMOUNT_TYPE As String, ByVal oSIGN As Decimal, ByVal FINAL_AMNT As Decimal, ByVal DOC_ID As String, ByVal SITE_ID As String, ByVal CURRENCY_ID As String, ByVal GL_ACCOUNT_ID As String, ByVal ACTIVE_FLAG As String, ByVal ACC_TYPE As String, ByVal ACC_DESCRIPTION As String, ByVal BATCH_ID As String, ByVal POSTING_STATUS As String, ByVal ACCT_YEAR As Short, ByVal ACCT_PERIOD As Short, ByVal POSTING_DATE As Date, ByVal DEBIT As Decimal, ByVal CREDIT As Decimal, ByVal ENTITY_ID As String) As DETAILSRow
            Dim rowDETAILSRow As DETAILSRow = CType(Me.NewRow, DETAILSRow)
            ' Slot positions must match the 22-column order created in InitClass. A value in the
            ' wrong slot lands in the wrong column or fails type conversion. This overload
            ' supplies values for every slot, including the three computed columns.
            Dim columnValuesArray() As Object = New Object() {TypeNo, BATCH_TYPE, REFERENCE_OR_DOC, AMOUNT, AMOUNT_TYPE, oSIGN, FINAL_AMNT, DOC_ID, SITE_ID, CURRENCY_ID, GL_ACCOUNT_ID, ACTIVE_FLAG, ACC_TYPE, ACC_DESCRIPTION, BATCH_ID, POSTING_STATUS, ACCT_YEAR, ACCT_PERIOD, POSTING_DATE, DEBIT, CREDIT, ENTITY_ID}
            ' ItemArray sets all columns of the still-detached row in one step. Nothing is in the
            ' table until Rows.Add, which then fires the changing and changed events.
            rowDETAILSRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowDETAILSRow)
            Return rowDETAILSRow
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute(),
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public Overloads Function AddDETAILSRow(ByVal TypeNo As String, ByVal BATCH_TYPE As String, ByVal REFERENCE_OR_DOC As String, ByVal AMOUNT As Decimal, ByVal AMOUNT_TYPE As String, ByVal oSIGN As Decimal, ByVal DOC_ID As String, ByVal SITE_ID As String, ByVal CURRENCY_ID As String, ByVal GL_ACCOUNT_ID As String, ByVal ACTIVE_FLAG As String, ByVal ACC_TYPE As String, ByVal ACC_DESCRIPTION As String, ByVal BATCH_ID As String, ByVal POSTING_STATUS As String, ByVal ACCT_YEAR As Short, ByVal ACCT_PERIOD As Short, ByVal POSTING_DATE As Date, ByVal ENTITY_ID As String) As DETAILSRow
            Dim rowDETAILSRow As DETAILSRow = CType(Me.NewRow, DETAILSRow)
            ' Nothing in the FINAL_AMNT, DEBIT and CREDIT slots means no value is specified for
            ' them, so those columns keep their defaults and expressions. The other 19 slots must
            ' stay in InitClass order.
            Dim columnValuesArray() As Object = New Object() {TypeNo, BATCH_TYPE, REFERENCE_OR_DOC, AMOUNT, AMOUNT_TYPE, oSIGN, Nothing, DOC_ID, SITE_ID, CURRENCY_ID, GL_ACCOUNT_ID, ACTIVE_FLAG, ACC_TYPE, ACC_DESCRIPTION, BATCH_ID, POSTING_STATUS, ACCT_YEAR, ACCT_PERIOD, POSTING_DATE, Nothing, Nothing, ENTITY_ID}
            rowDETAILSRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowDETAILSRow)
            Return rowDETAILSRow
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute(),
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public Overrides Function Clone() As System.Data.DataTable
            ' The base Clone copies the schema into a new instance obtained through
            ' CreateInstance. InitVars then points the typed column fields at the clone's own
            ' columns, so accessors on the clone do not read this table's columns.
            Dim cln As DETAILSDataTable = CType(MyBase.Clone, DETAILSDataTable)
            cln.InitVars()
            Return cln
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute(),
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Protected Overrides Function CreateInstance() As System.Data.DataTable
            ' The base Clone and Copy use this to get an empty instance of the typed class instead
            ' of a plain DataTable.
            Return New DETAILSDataTable()
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute(),
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Friend Sub InitVars()
            ' Rebinds every column field by name lookup on the existing Columns collection rather
            ' than creating columns. A name that is not present leaves its field as Nothing, which
            ' later breaks the matching accessor and expression.
            Me.columnTypeNo = MyBase.Columns("TypeNo")
            Me.columnBATCH_TYPE = MyBase.Columns("BATCH_TYPE")
            Me.columnREFERENCE_OR_DOC = MyBase.Columns("REFERENCE_OR_DOC")
            Me.columnAMOUNT = MyBase.Columns("AMOUNT")
            Me.columnAMOUNT_TYPE = MyBase.Columns("AMOUNT_TYPE")
            Me.columnoSIGN = MyBase.Columns("oSIGN")
            Me.columnFINAL_AMNT = MyBase.Columns("FINAL_AMNT")
            Me.columnDOC_ID = MyBase.Columns("DOC_ID")
            Me.columnSITE_ID = MyBase.Columns("SITE_ID")
            Me.columnCURRENCY_ID = MyBase.Columns("CURRENCY_ID")
            Me.columnGL_ACCOUNT_ID = MyBase.Columns("GL_ACCOUNT_ID")
            Me.columnACTIVE_FLAG = MyBase.Columns("ACTIVE_FLAG")
            Me.columnACC_TYPE = MyBase.Columns("ACC_TYPE")
            Me.columnACC_DESCRIPTION = MyBase.Columns("ACC_DESCRIPTION")
            Me.columnBATCH_ID = MyBase.Columns("BATCH_ID")
            Me.columnPOSTING_STATUS = MyBase.Columns("POSTING_STATUS")
            Me.columnACCT_YEAR = MyBase.Columns("ACCT_YEAR")
            Me.columnACCT_PERIOD = MyBase.Columns("ACCT_PERIOD")
            Me.columnPOSTING_DATE = MyBase.Columns("POSTING_DATE")
            Me.columnDEBIT = MyBase.Columns("DEBIT")
            Me.columnCREDIT = MyBase.Columns("CREDIT")
            Me.columnENTITY_ID = MyBase.Columns("ENTITY_ID")
        End Sub

        <System.Diagnostics.DebuggerNonUserCodeAttribute(),
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Private Sub InitClass()
            ' The creation order here fixes the positional order that ItemArray uses in both
            ' AddDETAILSRow overloads. Inserting or moving a column shifts every later slot in
            ' those arrays. Each column maps to an XML element.
            Me.columnTypeNo = New System.Data.DataColumn("TypeNo", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTypeNo)
            Me.columnBATCH_TYPE = New System.Data.DataColumn("BATCH_TYPE", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBATCH_TYPE)
            Me.columnREFERENCE_OR_DOC = New System.Data.DataColumn("REFERENCE_OR_DOC", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnREFERENCE_OR_DOC)
            Me.columnAMOUNT = New System.Data.DataColumn("AMOUNT", GetType(Decimal), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAMOUNT)
            Me.columnAMOUNT_TYPE = New System.Data.DataColumn("AMOUNT_TYPE", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAMOUNT_TYPE)
            Me.columnoSIGN = New System.Data.DataColumn("oSIGN", GetType(Decimal), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnoSIGN)
            Me.columnFINAL_AMNT = New System.Data.DataColumn("FINAL_AMNT", GetType(Decimal), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFINAL_AMNT)
            Me.columnDOC_ID = New System.Data.DataColumn("DOC_ID", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDOC_ID)
            Me.columnSITE_ID = New System.Data.DataColumn("SITE_ID", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSITE_ID)
            Me.columnCURRENCY_ID = New System.Data.DataColumn("CURRENCY_ID", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCURRENCY_ID)
            Me.columnGL_ACCOUNT_ID = New System.Data.DataColumn("GL_ACCOUNT_ID", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGL_ACCOUNT_ID)
            Me.columnACTIVE_FLAG = New System.Data.DataColumn("ACTIVE_FLAG", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnACTIVE_FLAG)
            Me.columnACC_TYPE = New System.Data.DataColumn("ACC_TYPE", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnACC_TYPE)
            Me.columnACC_DESCRIPTION = New System.Data.DataColumn("ACC_DESCRIPTION", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnACC_DESCRIPTION)
            Me.columnBATCH_ID = New System.Data.DataColumn("BATCH_ID", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBATCH_ID)
            Me.columnPOSTING_STATUS = New System.Data.DataColumn("POSTING_STATUS", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPOSTING_STATUS)
            Me.columnACCT_YEAR = New System.Data.DataColumn("ACCT_YEAR", GetType(Short), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnACCT_YEAR)
            Me.columnACCT_PERIOD = New System.Data.DataColumn("ACCT_PERIOD", GetType(Short), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnACCT_PERIOD)
            Me.columnPOSTING_DATE = New System.Data.DataColumn("POSTING_DATE", GetType(Date), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPOSTING_DATE)
            Me.columnDEBIT = New System.Data.DataColumn("DEBIT", GetType(Decimal), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDEBIT)
            Me.columnCREDIT = New System.Data.DataColumn("CREDIT", GetType(Decimal), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCREDIT)
            Me.columnENTITY_ID = New System.Data.DataColumn("ENTITY_ID", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnENTITY_ID)
            Me.columnTypeNo.Caption = "Type No"
            Me.columnBATCH_TYPE.Caption = "Batch Type"
            Me.columnREFERENCE_OR_DOC.Caption = "Ref or Doc"
            Me.columnAMOUNT.Caption = "Amount $"
            ' AMOUNT defaults to 0, so the debit and credit expressions have a number to work on
            ' before an amount is set.
            Me.columnAMOUNT.DefaultValue = CType(0, Decimal)
            Me.columnAMOUNT_TYPE.Caption = "Amount Type"
            Me.columnoSIGN.Caption = "Sign"
            ' oSIGN defaults to 1 when no sign is supplied.
            Me.columnoSIGN.DefaultValue = CType(1, Decimal)
            ' FINAL_AMNT is read-only: direct edits raise, and its value comes from the expression
            ' set in InitExpressions.
            Me.columnFINAL_AMNT.ReadOnly = True
            Me.columnFINAL_AMNT.Caption = "Final Amount"
            Me.columnFINAL_AMNT.DefaultValue = CType(0, Decimal)
            Me.columnDOC_ID.Caption = "Doc Id"
            Me.columnSITE_ID.Caption = "Site Id"
            ' SITE_ID defaults to a dash. This also applies when an AddDETAILSRow caller passes
            ' Nothing for SITE_ID, because a Nothing slot in ItemArray leaves the default in
            ' place.
            Me.columnSITE_ID.DefaultValue = CType("-", String)
            Me.columnCURRENCY_ID.Caption = "Currency Id"
            Me.columnGL_ACCOUNT_ID.Caption = "GL Account Id"
            Me.columnACTIVE_FLAG.Caption = "Active Flag"
            Me.columnACC_TYPE.Caption = "Account Type"
            Me.columnACC_DESCRIPTION.Caption = "Acc Description"
            Me.columnBATCH_ID.Caption = "Batch Id"
            Me.columnPOSTING_STATUS.Caption = "Posting Status"
            Me.columnACCT_YEAR.Caption = "Year"
            Me.columnACCT_PERIOD.Caption = "Period"
            Me.columnPOSTING_DATE.Caption = "Post Date"
            ' DEBIT and CREDIT are read-only, computed from AMOUNT and AMOUNT_TYPE by the
            ' expressions in InitExpressions. Both default to 0.
            Me.columnDEBIT.ReadOnly = True
            Me.columnDEBIT.Caption = "Debit"
            Me.columnDEBIT.DefaultValue = CType(0, Decimal)
            Me.columnCREDIT.ReadOnly = True
            Me.columnCREDIT.Caption = "Credit"
            Me.columnCREDIT.DefaultValue = CType(0, Decimal)
            Me.columnENTITY_ID.Caption = "Entity Id"
        End Sub

        <System.Diagnostics.DebuggerNonUserCodeAttribute(),
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public Function NewDETAILSRow() As DETAILSRow
            ' Returns a detached row holding the column defaults. It belongs to this table's
            ' schema but is not in Rows until passed to AddDETAILSRow(row).
            Return CType(Me.NewRow, DETAILSRow)
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute(),
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
            ' NewRow goes through this builder, which is why the casts to DETAILSRow in this class
            ' hold for rows the table creates.
            Return New DETAILSRow(builder)
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute(),
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Protected Overrides Function GetRowType() As System.Type
            ' Tells the base table which row class to expect when it builds typed row arrays.
            Return GetType(DETAILSRow)
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute(),
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Private Sub InitExpressions()
            ' FINAL_AMNT depends on the other two expression columns. For example, DEBIT 100 and
            ' CREDIT 0 give 100, while DEBIT 0 and CREDIT 50 give -50.
            Me.FINAL_AMNTColumn.Expression = "DEBIT - CREDIT"
            ' A non-negative amount counts as debit only when AMOUNT_TYPE is DR. A negative amount
            ' moves to the opposite side with its sign flipped. Example: AMOUNT 100 DR gives DEBIT
            ' 100. AMOUNT -50 CR gives DEBIT 50, because the type is not DR. AMOUNT -50 DR gives
            ' DEBIT 0.
            Me.DEBITColumn.Expression = " IIF ( [AMOUNT] >= 0 , IIF( [AMOUNT_TYPE] = 'DR' , [AMOUNT] , 0 )  ,  IIF( [AMOUNT_TYPE] = 'DR' , 0 , -[AMOUNT] )   )"
            ' This mirrors the DEBIT rule with CR. Example: AMOUNT 100 CR gives CREDIT 100. AMOUNT
            ' -50 DR gives CREDIT 50. For a negative amount whose type is neither DR nor CR, such
            ' as -20, both DEBIT and CREDIT become 20, so FINAL_AMNT is 0.
            Me.CREDITColumn.Expression = "IIF ( [AMOUNT] >= 0 , IIF( [AMOUNT_TYPE] = 'CR' , [AMOUNT] , 0 )  ,  IIF( [AMOUNT_TYPE] = 'CR' , 0 , -[AMOUNT] )   )"
        End Sub

        <System.Diagnostics.DebuggerNonUserCodeAttribute(),
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Protected Overrides Sub OnRowChanged(ByVal e As System.Data.DataRowChangeEventArgs)
            ' The base call runs first, so untyped RowChanged handlers see the change before the
            ' typed event.
            MyBase.OnRowChanged(e)
            ' The null check skips building the typed event arguments when nobody listens.
            If (Not (Me.DETAILSRowChangedEvent) Is Nothing) Then
                RaiseEvent DETAILSRowChanged(Me, New DETAILSRowChangeEvent(CType(e.Row, DETAILSRow), e.Action))
            End If
        End Sub

        <System.Diagnostics.DebuggerNonUserCodeAttribute(),
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Protected Overrides Sub OnRowChanging(ByVal e As System.Data.DataRowChangeEventArgs)
            ' The changing notification fires before the change is committed. An exception thrown
            ' by a handler here aborts the change.
            MyBase.OnRowChanging(e)
            If (Not (Me.DETAILSRowChangingEvent) Is Nothing) Then
                RaiseEvent DETAILSRowChanging(Me, New DETAILSRowChangeEvent(CType(e.Row, DETAILSRow), e.Action))
            End If
        End Sub

        <System.Diagnostics.DebuggerNonUserCodeAttribute(),
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Protected Overrides Sub OnRowDeleted(ByVal e As System.Data.DataRowChangeEventArgs)
            ' The row passed on is already in the deleted state, so its current values can no
            ' longer be read through the typed row.
            MyBase.OnRowDeleted(e)
            If (Not (Me.DETAILSRowDeletedEvent) Is Nothing) Then
                RaiseEvent DETAILSRowDeleted(Me, New DETAILSRowChangeEvent(CType(e.Row, DETAILSRow), e.Action))
            End If
        End Sub

        <System.Diagnostics.DebuggerNonUserCodeAttribute(),
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Protected Overrides Sub OnRowDeleting(ByVal e As System.Data.DataRowChangeEventArgs)
            ' Fires before the row is marked deleted. An exception thrown from a handler stops the
            ' deletion.
            MyBase.OnRowDeleting(e)
            If (Not (Me.DETAILSRowDeletingEvent) Is Nothing) Then
                RaiseEvent DETAILSRowDeleting(Me, New DETAILSRowChangeEvent(CType(e.Row, DETAILSRow), e.Action))
            End If
        End Sub

        <System.Diagnostics.DebuggerNonUserCodeAttribute(),
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public Sub RemoveDETAILSRow(ByVal row As DETAILSRow)
            ' Rows.Remove detaches the row entirely instead of marking it deleted, so no deletion
            ' is recorded for a later update.
            Me.Rows.Remove(row)
        End Sub

        <System.Diagnostics.DebuggerNonUserCodeAttribute(),
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public Shared Function GetTypedTableSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
            ' Builds the XML schema type for this table and makes sure the dataset's schema is in
            ' the given set exactly once. An identical schema already present is reused rather
            ' than added again.
            Dim type As System.Xml.Schema.XmlSchemaComplexType = New System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As System.Xml.Schema.XmlSchemaSequence = New System.Xml.Schema.XmlSchemaSequence()
            ' A fresh DsGL instance supplies the namespace value and the serializable schema used
            ' below.
            Dim ds As DsGL = New DsGL()
            Dim any1 As System.Xml.Schema.XmlSchemaAny = New System.Xml.Schema.XmlSchemaAny()
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            any1.MinOccurs = New Decimal(0)
            ' The first wildcard allows any number of XML Schema elements, including none.
            ' Decimal.MaxValue stands for no upper bound.
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            Dim any2 As System.Xml.Schema.XmlSchemaAny = New System.Xml.Schema.XmlSchemaAny()
            any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
            ' The second wildcard requires at least one element from the diffgram namespace, which
            ' carries the row data.
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As System.Xml.Schema.XmlSchemaAttribute = New System.Xml.Schema.XmlSchemaAttribute()
            attribute1.Name = "namespace"
            ' Fixed attributes record the dataset's namespace and the table class name, so a
            ' reader can identify the typed table.
            attribute1.FixedValue = ds.Namespace
            type.Attributes.Add(attribute1)
            Dim attribute2 As System.Xml.Schema.XmlSchemaAttribute = New System.Xml.Schema.XmlSchemaAttribute()
            attribute2.Name = "tableTypeName"
            attribute2.FixedValue = "DETAILSDataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            Dim dsSchema As System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
            ' Byte comparison is only needed when the set already holds schemas for the same
            ' target namespace. Otherwise the code goes straight to adding the schema.
            If xs.Contains(dsSchema.TargetNamespace) Then
                Dim s1 As System.IO.MemoryStream = New System.IO.MemoryStream()
                Dim s2 As System.IO.MemoryStream = New System.IO.MemoryStream()
                Try
                    Dim schema As System.Xml.Schema.XmlSchema = Nothing
                    ' The dataset schema is serialized once into s1. Each candidate is written
                    ' into s2, which is emptied with SetLength(0) before every write.
                    dsSchema.Write(s1)
                    Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                    Do While schemas.MoveNext
                        schema = CType(schemas.Current, System.Xml.Schema.XmlSchema)
                        s2.SetLength(0)
                        schema.Write(s2)
                        ' Comparing lengths first rules out most mismatches cheaply. Only streams
                        ' of equal length get the byte-by-byte pass.
                        If (s1.Length = s2.Length) Then
                            s1.Position = 0
                            s2.Position = 0

                            ' Both streams advance one byte per step until a byte differs or s1 is
                            ' exhausted. Example: two identical 5-byte streams end with Position
                            ' 5, equal to Length, which is a match. If they differ at the third
                            ' byte, the loop stops at Position 3 and the next schema is tried.
                            Do While ((s1.Position <> s1.Length) _
                                        AndAlso (s1.ReadByte = s2.ReadByte))


                            Loop
                            If (s1.Position = s1.Length) Then
                                ' An identical schema is already registered, so the type is
                                ' returned without adding a duplicate to the set.
                                Return type
                            End If
                        End If

                    Loop
                Finally
                    ' The Finally block closes both streams whether the method returns early,
                    ' finishes the loop or throws.
                    If (Not (s1) Is Nothing) Then
                        s1.Close()
                    End If
                    If (Not (s2) Is Nothing) Then
                        s2.Close()
                    End If
                End Try
            End If
            ' Reached when no byte-identical schema exists for the namespace, so the dataset
            ' schema is added before the type is returned.
            xs.Add(dsSchema)
            Return type
        End Function
    End Class

    <System.Serializable(),
     System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>
    Partial Public Class AUX_ACCOUNTSDataTable
        Inherits System.Data.TypedTableBase(Of AUX_ACCOUNTSRow)

        <System.Diagnostics.DebuggerNonUserCodeAttribute(),
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public Sub New()
            MyBase.New()
            ' The table name is fixed to AUX_ACCOUNTS for a table created without a source.
            Me.TableName = "AUX_ACCOUNTS"
            ' Column setup runs between BeginInit and EndInit, so the table's initialization is
            ' completed as a batch at EndInit.
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        <System.Diagnostics.DebuggerNonUserCodeAttribute(),
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Friend Sub New(ByVal table As System.Data.DataTable)
            MyBase.New()
            ' Copies table-level settings from an existing table so that a typed wrapper can stand
            ' in for it. Columns and rows are not copied here.
            Me.TableName = table.TableName
            ' CaseSensitive, Locale and Namespace are copied only when the source table overrides
            ' its dataset's value. Otherwise the value inherited from the owning dataset applies.
            ' Locales are compared by their culture name strings.
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            ' Prefix and MinimumCapacity are always copied, whatever the dataset's settings are.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

    End Class

End Class
