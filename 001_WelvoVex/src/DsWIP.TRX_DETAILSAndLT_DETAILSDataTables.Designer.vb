Option Strict Off
Option Explicit On

Partial Public Class DsWIP
    Inherits Global.System.Data.DataSet
    
    Partial Public Class TRX_DETAILSDataTable
        Inherits Global.System.Data.TypedTableBase(Of TRX_DETAILSRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Function AddTRX_DETAILSRow(ByVal WORKORDER_TYPE As String, ByVal WORKORDER_BASE_ID As String, ByVal WORKORDER_LOT_ID As String, ByVal WORKORDER_SPLIT_ID As String, ByVal WORKORDER_SUB_ID As Short, ByVal OPERATION_SEQ_NO As Short, ByVal RESOURCE_ID As String, ByVal SERVICE_ID As String, ByVal ACT_MATERIAL_COST As Decimal, ByVal ACT_LABOR_COST As Decimal, ByVal ACT_BURDEN_COST As Decimal, ByVal ACT_SERVICE_COST As Decimal, ByVal TOT_COST As Decimal, ByVal PART_ID As String, ByVal SERVICE_PART_ID As String, ByVal REFERENCE As String, ByVal QTY As Decimal, ByVal TRANSACTION_DATE As Date, ByVal TRANSACTION_ID As Integer, ByVal Trx_type As String, ByVal Voucher As String, ByVal INVOICE_ID As String, ByVal VENDOR_ID As String, ByVal VENDOR_NAME As String, ByVal LT_TYPE As String, ByVal LT_DESC As String, ByVal LT_EMPLOYEE_ID As String, ByVal LT_EMPL_NAME As String, ByVal LT_DEPARTMENT_ID As String, ByVal LT_HOURS_WORKED As Decimal, ByVal LT_GOOD_QTY As Decimal, ByVal LT_BAD_QTY As Decimal, ByVal LT_EARNING_CODE_ID As String) As TRX_DETAILSRow
            Dim rowTRX_DETAILSRow As TRX_DETAILSRow = CType(Me.NewRow,TRX_DETAILSRow)
            Dim columnValuesArray() As Object = New Object() {WORKORDER_TYPE, WORKORDER_BASE_ID, WORKORDER_LOT_ID, WORKORDER_SPLIT_ID, WORKORDER_SUB_ID, OPERATION_SEQ_NO, RESOURCE_ID, SERVICE_ID, ACT_MATERIAL_COST, ACT_LABOR_COST, ACT_BURDEN_COST, ACT_SERVICE_COST, TOT_COST, PART_ID, SERVICE_PART_ID, REFERENCE, QTY, TRANSACTION_DATE, TRANSACTION_ID, Trx_type, Voucher, INVOICE_ID, VENDOR_ID, VENDOR_NAME, LT_TYPE, LT_DESC, LT_EMPLOYEE_ID, LT_EMPL_NAME, LT_DEPARTMENT_ID, LT_HOURS_WORKED, LT_GOOD_QTY, LT_BAD_QTY, LT_EARNING_CODE_ID}
            rowTRX_DETAILSRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowTRX_DETAILSRow)
            Return rowTRX_DETAILSRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Function AddTRX_DETAILSRow(ByVal WORKORDER_TYPE As String, ByVal WORKORDER_BASE_ID As String, ByVal WORKORDER_LOT_ID As String, ByVal WORKORDER_SPLIT_ID As String, ByVal WORKORDER_SUB_ID As Short, ByVal OPERATION_SEQ_NO As Short, ByVal RESOURCE_ID As String, ByVal SERVICE_ID As String, ByVal ACT_MATERIAL_COST As Decimal, ByVal ACT_LABOR_COST As Decimal, ByVal ACT_BURDEN_COST As Decimal, ByVal ACT_SERVICE_COST As Decimal, ByVal PART_ID As String, ByVal SERVICE_PART_ID As String, ByVal REFERENCE As String, ByVal QTY As Decimal, ByVal TRANSACTION_DATE As Date, ByVal TRANSACTION_ID As Integer, ByVal Trx_type As String, ByVal Voucher As String, ByVal INVOICE_ID As String, ByVal VENDOR_ID As String, ByVal VENDOR_NAME As String, ByVal LT_TYPE As String, ByVal LT_DESC As String, ByVal LT_EMPLOYEE_ID As String, ByVal LT_EMPL_NAME As String, ByVal LT_DEPARTMENT_ID As String, ByVal LT_HOURS_WORKED As Decimal, ByVal LT_GOOD_QTY As Decimal, ByVal LT_BAD_QTY As Decimal, ByVal LT_EARNING_CODE_ID As String) As TRX_DETAILSRow
            Dim rowTRX_DETAILSRow As TRX_DETAILSRow = CType(Me.NewRow,TRX_DETAILSRow)
            Dim columnValuesArray() As Object = New Object() {WORKORDER_TYPE, WORKORDER_BASE_ID, WORKORDER_LOT_ID, WORKORDER_SPLIT_ID, WORKORDER_SUB_ID, OPERATION_SEQ_NO, RESOURCE_ID, SERVICE_ID, ACT_MATERIAL_COST, ACT_LABOR_COST, ACT_BURDEN_COST, ACT_SERVICE_COST, Nothing, PART_ID, SERVICE_PART_ID, REFERENCE, QTY, TRANSACTION_DATE, TRANSACTION_ID, Trx_type, Voucher, INVOICE_ID, VENDOR_ID, VENDOR_NAME, LT_TYPE, LT_DESC, LT_EMPLOYEE_ID, LT_EMPL_NAME, LT_DEPARTMENT_ID, LT_HOURS_WORKED, LT_GOOD_QTY, LT_BAD_QTY, LT_EARNING_CODE_ID}
            rowTRX_DETAILSRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowTRX_DETAILSRow)
            Return rowTRX_DETAILSRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As TRX_DETAILSDataTable = CType(MyBase.Clone,TRX_DETAILSDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New TRX_DETAILSDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnWORKORDER_TYPE = MyBase.Columns("WORKORDER_TYPE")
            Me.columnWORKORDER_BASE_ID = MyBase.Columns("WORKORDER_BASE_ID")
            Me.columnWORKORDER_LOT_ID = MyBase.Columns("WORKORDER_LOT_ID")
            Me.columnWORKORDER_SPLIT_ID = MyBase.Columns("WORKORDER_SPLIT_ID")
            Me.columnWORKORDER_SUB_ID = MyBase.Columns("WORKORDER_SUB_ID")
            Me.columnOPERATION_SEQ_NO = MyBase.Columns("OPERATION_SEQ_NO")
            Me.columnRESOURCE_ID = MyBase.Columns("RESOURCE_ID")
            Me.columnSERVICE_ID = MyBase.Columns("SERVICE_ID")
            Me.columnACT_MATERIAL_COST = MyBase.Columns("ACT_MATERIAL_COST")
            Me.columnACT_LABOR_COST = MyBase.Columns("ACT_LABOR_COST")
            Me.columnACT_BURDEN_COST = MyBase.Columns("ACT_BURDEN_COST")
            Me.columnACT_SERVICE_COST = MyBase.Columns("ACT_SERVICE_COST")
            Me.columnTOT_COST = MyBase.Columns("TOT_COST")
            Me.columnPART_ID = MyBase.Columns("PART_ID")
            Me.columnSERVICE_PART_ID = MyBase.Columns("SERVICE_PART_ID")
            Me.columnREFERENCE = MyBase.Columns("REFERENCE")
            Me.columnQTY = MyBase.Columns("QTY")
            Me.columnTRANSACTION_DATE = MyBase.Columns("TRANSACTION_DATE")
            Me.columnTRANSACTION_ID = MyBase.Columns("TRANSACTION_ID")
            Me.columnTrx_type = MyBase.Columns("Trx_type")
            Me.columnVoucher = MyBase.Columns("Voucher")
            Me.columnINVOICE_ID = MyBase.Columns("INVOICE_ID")
            Me.columnVENDOR_ID = MyBase.Columns("VENDOR_ID")
            Me.columnVENDOR_NAME = MyBase.Columns("VENDOR_NAME")
            Me.columnLT_TYPE = MyBase.Columns("LT_TYPE")
            Me.columnLT_DESC = MyBase.Columns("LT_DESC")
            Me.columnLT_EMPLOYEE_ID = MyBase.Columns("LT_EMPLOYEE_ID")
            Me.columnLT_EMPL_NAME = MyBase.Columns("LT_EMPL_NAME")
            Me.columnLT_DEPARTMENT_ID = MyBase.Columns("LT_DEPARTMENT_ID")
            Me.columnLT_HOURS_WORKED = MyBase.Columns("LT_HOURS_WORKED")
            Me.columnLT_GOOD_QTY = MyBase.Columns("LT_GOOD_QTY")
            Me.columnLT_BAD_QTY = MyBase.Columns("LT_BAD_QTY")
            Me.columnLT_EARNING_CODE_ID = MyBase.Columns("LT_EARNING_CODE_ID")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Private Sub InitClass()
            Me.columnWORKORDER_TYPE = New Global.System.Data.DataColumn("WORKORDER_TYPE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWORKORDER_TYPE)
            Me.columnWORKORDER_BASE_ID = New Global.System.Data.DataColumn("WORKORDER_BASE_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWORKORDER_BASE_ID)
            Me.columnWORKORDER_LOT_ID = New Global.System.Data.DataColumn("WORKORDER_LOT_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWORKORDER_LOT_ID)
            Me.columnWORKORDER_SPLIT_ID = New Global.System.Data.DataColumn("WORKORDER_SPLIT_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWORKORDER_SPLIT_ID)
            Me.columnWORKORDER_SUB_ID = New Global.System.Data.DataColumn("WORKORDER_SUB_ID", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWORKORDER_SUB_ID)
            Me.columnOPERATION_SEQ_NO = New Global.System.Data.DataColumn("OPERATION_SEQ_NO", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOPERATION_SEQ_NO)
            Me.columnRESOURCE_ID = New Global.System.Data.DataColumn("RESOURCE_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRESOURCE_ID)
            Me.columnSERVICE_ID = New Global.System.Data.DataColumn("SERVICE_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSERVICE_ID)
            Me.columnACT_MATERIAL_COST = New Global.System.Data.DataColumn("ACT_MATERIAL_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnACT_MATERIAL_COST)
            Me.columnACT_LABOR_COST = New Global.System.Data.DataColumn("ACT_LABOR_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnACT_LABOR_COST)
            Me.columnACT_BURDEN_COST = New Global.System.Data.DataColumn("ACT_BURDEN_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnACT_BURDEN_COST)
            Me.columnACT_SERVICE_COST = New Global.System.Data.DataColumn("ACT_SERVICE_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnACT_SERVICE_COST)
            Me.columnTOT_COST = New Global.System.Data.DataColumn("TOT_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTOT_COST)
            Me.columnPART_ID = New Global.System.Data.DataColumn("PART_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPART_ID)
            Me.columnSERVICE_PART_ID = New Global.System.Data.DataColumn("SERVICE_PART_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSERVICE_PART_ID)
            Me.columnREFERENCE = New Global.System.Data.DataColumn("REFERENCE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnREFERENCE)
            Me.columnQTY = New Global.System.Data.DataColumn("QTY", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnQTY)
            Me.columnTRANSACTION_DATE = New Global.System.Data.DataColumn("TRANSACTION_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTRANSACTION_DATE)
            Me.columnTRANSACTION_ID = New Global.System.Data.DataColumn("TRANSACTION_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTRANSACTION_ID)
            Me.columnTrx_type = New Global.System.Data.DataColumn("Trx_type", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTrx_type)
            Me.columnVoucher = New Global.System.Data.DataColumn("Voucher", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVoucher)
            Me.columnINVOICE_ID = New Global.System.Data.DataColumn("INVOICE_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnINVOICE_ID)
            Me.columnVENDOR_ID = New Global.System.Data.DataColumn("VENDOR_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVENDOR_ID)
            Me.columnVENDOR_NAME = New Global.System.Data.DataColumn("VENDOR_NAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVENDOR_NAME)
            Me.columnLT_TYPE = New Global.System.Data.DataColumn("LT_TYPE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLT_TYPE)
            Me.columnLT_DESC = New Global.System.Data.DataColumn("LT_DESC", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLT_DESC)
            Me.columnLT_EMPLOYEE_ID = New Global.System.Data.DataColumn("LT_EMPLOYEE_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLT_EMPLOYEE_ID)
            Me.columnLT_EMPL_NAME = New Global.System.Data.DataColumn("LT_EMPL_NAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLT_EMPL_NAME)
            Me.columnLT_DEPARTMENT_ID = New Global.System.Data.DataColumn("LT_DEPARTMENT_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLT_DEPARTMENT_ID)
            Me.columnLT_HOURS_WORKED = New Global.System.Data.DataColumn("LT_HOURS_WORKED", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLT_HOURS_WORKED)
            Me.columnLT_GOOD_QTY = New Global.System.Data.DataColumn("LT_GOOD_QTY", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLT_GOOD_QTY)
            Me.columnLT_BAD_QTY = New Global.System.Data.DataColumn("LT_BAD_QTY", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLT_BAD_QTY)
            Me.columnLT_EARNING_CODE_ID = New Global.System.Data.DataColumn("LT_EARNING_CODE_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLT_EARNING_CODE_ID)
            Me.columnWORKORDER_TYPE.MaxLength = 1
            Me.columnWORKORDER_BASE_ID.MaxLength = 30
            Me.columnWORKORDER_LOT_ID.MaxLength = 3
            Me.columnWORKORDER_SPLIT_ID.MaxLength = 3
            Me.columnACT_MATERIAL_COST.ReadOnly = true
            Me.columnACT_LABOR_COST.ReadOnly = true
            Me.columnACT_BURDEN_COST.ReadOnly = true
            Me.columnACT_SERVICE_COST.ReadOnly = true
            Me.columnTOT_COST.ReadOnly = true
            Me.columnTOT_COST.DefaultValue = CType(0,Decimal)
            Me.columnQTY.AllowDBNull = false
            Me.columnTRANSACTION_DATE.AllowDBNull = false
            Me.columnTRANSACTION_ID.AllowDBNull = false
            Me.columnTrx_type.ReadOnly = true
            Me.columnTrx_type.MaxLength = 14
            Me.columnVoucher.ReadOnly = true
            Me.columnVoucher.MaxLength = 1
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function NewTRX_DETAILSRow() As TRX_DETAILSRow
            Return CType(Me.NewRow,TRX_DETAILSRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New TRX_DETAILSRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(TRX_DETAILSRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Private Sub InitExpressions()
            Me.TOT_COSTColumn.Expression = "ACT_MATERIAL_COST+ACT_LABOR_COST+ACT_BURDEN_COST+ACT_SERVICE_COST"
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.TRX_DETAILSRowChangedEvent) Is Nothing) Then
                RaiseEvent TRX_DETAILSRowChanged(Me,  _
                        New TRX_DETAILSRowChangeEvent(CType(e.Row,TRX_DETAILSRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.TRX_DETAILSRowChangingEvent) Is Nothing) Then
                RaiseEvent TRX_DETAILSRowChanging(Me,  _
                        New TRX_DETAILSRowChangeEvent(CType(e.Row,TRX_DETAILSRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.TRX_DETAILSRowDeletedEvent) Is Nothing) Then
                RaiseEvent TRX_DETAILSRowDeleted(Me,  _
                        New TRX_DETAILSRowChangeEvent(CType(e.Row,TRX_DETAILSRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.TRX_DETAILSRowDeletingEvent) Is Nothing) Then
                RaiseEvent TRX_DETAILSRowDeleting(Me,  _
                        New TRX_DETAILSRowChangeEvent(CType(e.Row,TRX_DETAILSRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub RemoveTRX_DETAILSRow(ByVal row As TRX_DETAILSRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As DsWIP = New DsWIP()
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
            attribute2.FixedValue = "TRX_DETAILSDataTable"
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
    Partial Public Class LT_DETAILSDataTable
        Inherits Global.System.Data.TypedTableBase(Of LT_DETAILSRow)
        
        Private columnTRANSACTION_ID As Global.System.Data.DataColumn
        
        Private columnWORKORDER_BASE_ID As Global.System.Data.DataColumn
        
        Private columnWORKORDER_LOT_ID As Global.System.Data.DataColumn
        
        Private columnWORKORDER_SPLIT_ID As Global.System.Data.DataColumn
        
        Private columnWORKORDER_SUB_ID As Global.System.Data.DataColumn
        
        Private columnOPERATION_SEQ_NO As Global.System.Data.DataColumn
        
        Private columnRESOURCE_ID As Global.System.Data.DataColumn
        
        Private columnACT_LABOR_COST As Global.System.Data.DataColumn
        
        Private columnACT_BURDEN_COST As Global.System.Data.DataColumn
        
        Private columnTRANSACTION_DATE As Global.System.Data.DataColumn
        
        Private columnLT_TYPE As Global.System.Data.DataColumn
        
        Private columnLT_DESC As Global.System.Data.DataColumn
        
        Private columnLT_EMPLOYEE_ID As Global.System.Data.DataColumn
        
        Private columnLT_EMPL_NAME As Global.System.Data.DataColumn
        
        Private columnLT_DEPARTMENT_ID As Global.System.Data.DataColumn
        
        Private columnLT_HOURS_WORKED As Global.System.Data.DataColumn
        
        Private columnLT_GOOD_QTY As Global.System.Data.DataColumn
        
        Private columnLT_BAD_QTY As Global.System.Data.DataColumn
        
        Private columnLT_EARNING_CODE_ID As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "LT_DETAILS"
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
        Public ReadOnly Property TRANSACTION_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTRANSACTION_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property WORKORDER_BASE_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWORKORDER_BASE_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property WORKORDER_LOT_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWORKORDER_LOT_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property WORKORDER_SPLIT_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWORKORDER_SPLIT_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property WORKORDER_SUB_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWORKORDER_SUB_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property OPERATION_SEQ_NOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOPERATION_SEQ_NO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property RESOURCE_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRESOURCE_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACT_LABOR_COSTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACT_LABOR_COST
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACT_BURDEN_COSTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACT_BURDEN_COST
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event LT_DETAILSRowChanging As LT_DETAILSRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event LT_DETAILSRowChanged As LT_DETAILSRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event LT_DETAILSRowDeleting As LT_DETAILSRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event LT_DETAILSRowDeleted As LT_DETAILSRowChangeEventHandler
        
    End Class
    
End Class
