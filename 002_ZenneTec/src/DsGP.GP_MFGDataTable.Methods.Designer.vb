Option Strict Off
Option Explicit On

Partial Public Class DsGP
    Inherits Global.System.Data.DataSet
    
    Partial Public Class GP_MFGDataTable
        Inherits Global.System.Data.TypedTableBase(Of GP_MFGRow)
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event GP_MFGRowDeleted As GP_MFGRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Sub AddGP_MFGRow(ByVal row As GP_MFGRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Function AddGP_MFGRow( _
                    ByVal SHIPPED_DATE As Date,  _
                    ByVal CUSTOMER_ID As String,  _
                    ByVal NAME As String,  _
                    ByVal PACKLIST_ID As String,  _
                    ByVal LINE_NO As Short,  _
                    ByVal CUST_ORDER_ID As String,  _
                    ByVal CUST_ORDER_LINE_NO As Short,  _
                    ByVal PART_ID As String,  _
                    ByVal PART_DESC As String,  _
                    ByVal TRANSACTION_ID As Integer,  _
                    ByVal SHIPPED_QTY As Decimal,  _
                    ByVal ACT_FREIGHT As Decimal,  _
                    ByVal UNIT_PRICE As Decimal,  _
                    ByVal TRADE_DISC_PERCENT As Decimal,  _
                    ByVal GL_REVENUE_ACCT_ID As String,  _
                    ByVal SERVICE_CHARGE_ID As String,  _
                    ByVal MISC_REFERENCE As String,  _
                    ByVal INVOICE_ID As String,  _
                    ByVal INVOICED_DATE As Date,  _
                    ByVal SITE_ID As String,  _
                    ByVal CURRENCY_ID As String,  _
                    ByVal SALESREP_ID As String,  _
                    ByVal CO_SELL_RATE As Decimal,  _
                    ByVal INV_SELL_RATE As Decimal,  _
                    ByVal SellRateSource As String,  _
                    ByVal ACT_MATERIAL_COST As Decimal,  _
                    ByVal ACT_LABOR_COST As Decimal,  _
                    ByVal ACT_BURDEN_COST As Decimal,  _
                    ByVal ACT_SERVICE_COST As Decimal,  _
                    ByVal TOTAL_COST As Decimal,  _
                    ByVal SalesAmount As Decimal,  _
                    ByVal GrossProfitAmount As Decimal) As GP_MFGRow
            Dim rowGP_MFGRow As GP_MFGRow = CType(Me.NewRow,GP_MFGRow)
            Dim columnValuesArray() As Object = New Object() {SHIPPED_DATE, CUSTOMER_ID, NAME, PACKLIST_ID, LINE_NO, CUST_ORDER_ID, CUST_ORDER_LINE_NO, PART_ID, PART_DESC, TRANSACTION_ID, SHIPPED_QTY, ACT_FREIGHT, UNIT_PRICE, TRADE_DISC_PERCENT, GL_REVENUE_ACCT_ID, SERVICE_CHARGE_ID, MISC_REFERENCE, INVOICE_ID, INVOICED_DATE, SITE_ID, CURRENCY_ID, SALESREP_ID, CO_SELL_RATE, INV_SELL_RATE, SellRateSource, ACT_MATERIAL_COST, ACT_LABOR_COST, ACT_BURDEN_COST, ACT_SERVICE_COST, TOTAL_COST, SalesAmount, GrossProfitAmount}
            rowGP_MFGRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowGP_MFGRow)
            Return rowGP_MFGRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Function AddGP_MFGRow( _
                    ByVal SHIPPED_DATE As Date,  _
                    ByVal CUSTOMER_ID As String,  _
                    ByVal NAME As String,  _
                    ByVal PACKLIST_ID As String,  _
                    ByVal LINE_NO As Short,  _
                    ByVal CUST_ORDER_ID As String,  _
                    ByVal CUST_ORDER_LINE_NO As Short,  _
                    ByVal PART_ID As String,  _
                    ByVal PART_DESC As String,  _
                    ByVal TRANSACTION_ID As Integer,  _
                    ByVal SHIPPED_QTY As Decimal,  _
                    ByVal ACT_FREIGHT As Decimal,  _
                    ByVal UNIT_PRICE As Decimal,  _
                    ByVal TRADE_DISC_PERCENT As Decimal,  _
                    ByVal GL_REVENUE_ACCT_ID As String,  _
                    ByVal SERVICE_CHARGE_ID As String,  _
                    ByVal MISC_REFERENCE As String,  _
                    ByVal INVOICE_ID As String,  _
                    ByVal INVOICED_DATE As Date,  _
                    ByVal SITE_ID As String,  _
                    ByVal CURRENCY_ID As String,  _
                    ByVal SALESREP_ID As String,  _
                    ByVal CO_SELL_RATE As Decimal,  _
                    ByVal INV_SELL_RATE As Decimal,  _
                    ByVal SellRateSource As String,  _
                    ByVal ACT_MATERIAL_COST As Decimal,  _
                    ByVal ACT_LABOR_COST As Decimal,  _
                    ByVal ACT_BURDEN_COST As Decimal,  _
                    ByVal ACT_SERVICE_COST As Decimal,  _
                    ByVal SalesAmount As Decimal) As GP_MFGRow
            Dim rowGP_MFGRow As GP_MFGRow = CType(Me.NewRow,GP_MFGRow)
            Dim columnValuesArray() As Object = New Object() {SHIPPED_DATE, CUSTOMER_ID, NAME, PACKLIST_ID, LINE_NO, CUST_ORDER_ID, CUST_ORDER_LINE_NO, PART_ID, PART_DESC, TRANSACTION_ID, SHIPPED_QTY, ACT_FREIGHT, UNIT_PRICE, TRADE_DISC_PERCENT, GL_REVENUE_ACCT_ID, SERVICE_CHARGE_ID, MISC_REFERENCE, INVOICE_ID, INVOICED_DATE, SITE_ID, CURRENCY_ID, SALESREP_ID, CO_SELL_RATE, INV_SELL_RATE, SellRateSource, ACT_MATERIAL_COST, ACT_LABOR_COST, ACT_BURDEN_COST, ACT_SERVICE_COST, Nothing, SalesAmount, Nothing}
            rowGP_MFGRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowGP_MFGRow)
            Return rowGP_MFGRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As GP_MFGDataTable = CType(MyBase.Clone,GP_MFGDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New GP_MFGDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnSHIPPED_DATE = MyBase.Columns("SHIPPED_DATE")
            Me.columnCUSTOMER_ID = MyBase.Columns("CUSTOMER_ID")
            Me.columnNAME = MyBase.Columns("NAME")
            Me.columnPACKLIST_ID = MyBase.Columns("PACKLIST_ID")
            Me.columnLINE_NO = MyBase.Columns("LINE_NO")
            Me.columnCUST_ORDER_ID = MyBase.Columns("CUST_ORDER_ID")
            Me.columnCUST_ORDER_LINE_NO = MyBase.Columns("CUST_ORDER_LINE_NO")
            Me.columnPART_ID = MyBase.Columns("PART_ID")
            Me.columnPART_DESC = MyBase.Columns("PART_DESC")
            Me.columnTRANSACTION_ID = MyBase.Columns("TRANSACTION_ID")
            Me.columnSHIPPED_QTY = MyBase.Columns("SHIPPED_QTY")
            Me.columnACT_FREIGHT = MyBase.Columns("ACT_FREIGHT")
            Me.columnUNIT_PRICE = MyBase.Columns("UNIT_PRICE")
            Me.columnTRADE_DISC_PERCENT = MyBase.Columns("TRADE_DISC_PERCENT")
            Me.columnGL_REVENUE_ACCT_ID = MyBase.Columns("GL_REVENUE_ACCT_ID")
            Me.columnSERVICE_CHARGE_ID = MyBase.Columns("SERVICE_CHARGE_ID")
            Me.columnMISC_REFERENCE = MyBase.Columns("MISC_REFERENCE")
            Me.columnINVOICE_ID = MyBase.Columns("INVOICE_ID")
            Me.columnINVOICED_DATE = MyBase.Columns("INVOICED_DATE")
            Me.columnSITE_ID = MyBase.Columns("SITE_ID")
            Me.columnCURRENCY_ID = MyBase.Columns("CURRENCY_ID")
            Me.columnSALESREP_ID = MyBase.Columns("SALESREP_ID")
            Me.columnCO_SELL_RATE = MyBase.Columns("CO_SELL_RATE")
            Me.columnINV_SELL_RATE = MyBase.Columns("INV_SELL_RATE")
            Me.columnSellRateSource = MyBase.Columns("SellRateSource")
            Me.columnACT_MATERIAL_COST = MyBase.Columns("ACT_MATERIAL_COST")
            Me.columnACT_LABOR_COST = MyBase.Columns("ACT_LABOR_COST")
            Me.columnACT_BURDEN_COST = MyBase.Columns("ACT_BURDEN_COST")
            Me.columnACT_SERVICE_COST = MyBase.Columns("ACT_SERVICE_COST")
            Me.columnTOTAL_COST = MyBase.Columns("TOTAL_COST")
            Me.columnSalesAmount = MyBase.Columns("SalesAmount")
            Me.columnGrossProfitAmount = MyBase.Columns("GrossProfitAmount")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Private Sub InitClass()
            Me.columnSHIPPED_DATE = New Global.System.Data.DataColumn("SHIPPED_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSHIPPED_DATE)
            Me.columnCUSTOMER_ID = New Global.System.Data.DataColumn("CUSTOMER_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCUSTOMER_ID)
            Me.columnNAME = New Global.System.Data.DataColumn("NAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNAME)
            Me.columnPACKLIST_ID = New Global.System.Data.DataColumn("PACKLIST_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPACKLIST_ID)
            Me.columnLINE_NO = New Global.System.Data.DataColumn("LINE_NO", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLINE_NO)
            Me.columnCUST_ORDER_ID = New Global.System.Data.DataColumn("CUST_ORDER_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCUST_ORDER_ID)
            Me.columnCUST_ORDER_LINE_NO = New Global.System.Data.DataColumn("CUST_ORDER_LINE_NO", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCUST_ORDER_LINE_NO)
            Me.columnPART_ID = New Global.System.Data.DataColumn("PART_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPART_ID)
            Me.columnPART_DESC = New Global.System.Data.DataColumn("PART_DESC", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPART_DESC)
            Me.columnTRANSACTION_ID = New Global.System.Data.DataColumn("TRANSACTION_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTRANSACTION_ID)
            Me.columnSHIPPED_QTY = New Global.System.Data.DataColumn("SHIPPED_QTY", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSHIPPED_QTY)
            Me.columnACT_FREIGHT = New Global.System.Data.DataColumn("ACT_FREIGHT", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnACT_FREIGHT)
            Me.columnUNIT_PRICE = New Global.System.Data.DataColumn("UNIT_PRICE", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUNIT_PRICE)
            Me.columnTRADE_DISC_PERCENT = New Global.System.Data.DataColumn("TRADE_DISC_PERCENT", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTRADE_DISC_PERCENT)
            Me.columnGL_REVENUE_ACCT_ID = New Global.System.Data.DataColumn("GL_REVENUE_ACCT_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGL_REVENUE_ACCT_ID)
            Me.columnSERVICE_CHARGE_ID = New Global.System.Data.DataColumn("SERVICE_CHARGE_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSERVICE_CHARGE_ID)
            Me.columnMISC_REFERENCE = New Global.System.Data.DataColumn("MISC_REFERENCE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMISC_REFERENCE)
            Me.columnINVOICE_ID = New Global.System.Data.DataColumn("INVOICE_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnINVOICE_ID)
            Me.columnINVOICED_DATE = New Global.System.Data.DataColumn("INVOICED_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnINVOICED_DATE)
            Me.columnSITE_ID = New Global.System.Data.DataColumn("SITE_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSITE_ID)
            Me.columnCURRENCY_ID = New Global.System.Data.DataColumn("CURRENCY_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCURRENCY_ID)
            Me.columnSALESREP_ID = New Global.System.Data.DataColumn("SALESREP_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSALESREP_ID)
            Me.columnCO_SELL_RATE = New Global.System.Data.DataColumn("CO_SELL_RATE", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCO_SELL_RATE)
            Me.columnINV_SELL_RATE = New Global.System.Data.DataColumn("INV_SELL_RATE", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnINV_SELL_RATE)
            Me.columnSellRateSource = New Global.System.Data.DataColumn("SellRateSource", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSellRateSource)
            Me.columnACT_MATERIAL_COST = New Global.System.Data.DataColumn("ACT_MATERIAL_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnACT_MATERIAL_COST)
            Me.columnACT_LABOR_COST = New Global.System.Data.DataColumn("ACT_LABOR_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnACT_LABOR_COST)
            Me.columnACT_BURDEN_COST = New Global.System.Data.DataColumn("ACT_BURDEN_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnACT_BURDEN_COST)
            Me.columnACT_SERVICE_COST = New Global.System.Data.DataColumn("ACT_SERVICE_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnACT_SERVICE_COST)
            Me.columnTOTAL_COST = New Global.System.Data.DataColumn("TOTAL_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTOTAL_COST)
            Me.columnSalesAmount = New Global.System.Data.DataColumn("SalesAmount", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSalesAmount)
            Me.columnGrossProfitAmount = New Global.System.Data.DataColumn("GrossProfitAmount", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGrossProfitAmount)
            Me.columnSellRateSource.ReadOnly = true
            Me.columnACT_MATERIAL_COST.ReadOnly = true
            Me.columnACT_MATERIAL_COST.DefaultValue = CType(0,Decimal)
            Me.columnACT_LABOR_COST.ReadOnly = true
            Me.columnACT_LABOR_COST.DefaultValue = CType(0,Decimal)
            Me.columnACT_BURDEN_COST.ReadOnly = true
            Me.columnACT_BURDEN_COST.DefaultValue = CType(0,Decimal)
            Me.columnACT_SERVICE_COST.ReadOnly = true
            Me.columnACT_SERVICE_COST.DefaultValue = CType(0,Decimal)
            Me.columnTOTAL_COST.ReadOnly = true
            Me.columnTOTAL_COST.DefaultValue = CType(0,Decimal)
            Me.columnSalesAmount.ReadOnly = true
            Me.columnSalesAmount.DefaultValue = CType(0,Decimal)
            Me.columnGrossProfitAmount.ReadOnly = true
            Me.columnGrossProfitAmount.DefaultValue = CType(0,Decimal)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function NewGP_MFGRow() As GP_MFGRow
            Return CType(Me.NewRow,GP_MFGRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New GP_MFGRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(GP_MFGRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Private Sub InitExpressions()
            Me.TOTAL_COSTColumn.Expression = "ACT_MATERIAL_COST + ACT_LABOR_COST + ACT_BURDEN_COST + ACT_SERVICE_COST"
            Me.GrossProfitAmountColumn.Expression = "SalesAmount - TOTAL_COST"
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.GP_MFGRowChangedEvent) Is Nothing) Then
                RaiseEvent GP_MFGRowChanged(Me, New GP_MFGRowChangeEvent(CType(e.Row,GP_MFGRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.GP_MFGRowChangingEvent) Is Nothing) Then
                RaiseEvent GP_MFGRowChanging(Me, New GP_MFGRowChangeEvent(CType(e.Row,GP_MFGRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.GP_MFGRowDeletedEvent) Is Nothing) Then
                RaiseEvent GP_MFGRowDeleted(Me, New GP_MFGRowChangeEvent(CType(e.Row,GP_MFGRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.GP_MFGRowDeletingEvent) Is Nothing) Then
                RaiseEvent GP_MFGRowDeleting(Me, New GP_MFGRowChangeEvent(CType(e.Row,GP_MFGRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub RemoveGP_MFGRow(ByVal row As GP_MFGRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As DsGP = New DsGP()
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
            attribute2.FixedValue = "GP_MFGDataTable"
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
    Public Class CURRENCYRow
        Inherits Global.System.Data.DataRow
        
        Private tableCURRENCY As CURRENCYDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableCURRENCY = CType(Me.Table,CURRENCYDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ID() As String
            Get
                Return CType(Me(Me.tableCURRENCY.IDColumn),String)
            End Get
            Set
                Me(Me.tableCURRENCY.IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property NAME() As String
            Get
                Try 
                    Return CType(Me(Me.tableCURRENCY.NAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NAME' in table 'CURRENCY' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCURRENCY.NAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsNAMENull() As Boolean
            Return Me.IsNull(Me.tableCURRENCY.NAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetNAMENull()
            Me(Me.tableCURRENCY.NAMEColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class SHIPMENT_DETAILRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableSHIPMENT_DETAIL = CType(Me.Table,SHIPMENT_DETAILDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property DIST_COST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableSHIPMENT_DETAIL.DIST_COSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DIST_COST' in table 'SHIPMENT_DETAIL' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSHIPMENT_DETAIL.DIST_COSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property DIST_MATERIAL() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableSHIPMENT_DETAIL.DIST_MATERIALColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DIST_MATERIAL' in table 'SHIPMENT_DETAIL' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSHIPMENT_DETAIL.DIST_MATERIALColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property DIST_LABOR() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableSHIPMENT_DETAIL.DIST_LABORColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DIST_LABOR' in table 'SHIPMENT_DETAIL' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSHIPMENT_DETAIL.DIST_LABORColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
