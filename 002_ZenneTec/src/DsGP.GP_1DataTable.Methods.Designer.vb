Partial Public Class DsGP
    Inherits Global.System.Data.DataSet
    
    Partial Public Class GP_1DataTable
        Inherits Global.System.Data.TypedTableBase(Of GP_1Row)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Default Public ReadOnly Property Item(ByVal index As Integer) As GP_1Row
            Get
                Return CType(Me.Rows(index),GP_1Row)
            End Get
        End Property
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event GP_1RowChanging As GP_1RowChangeEventHandler
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event GP_1RowChanged As GP_1RowChangeEventHandler
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event GP_1RowDeleting As GP_1RowChangeEventHandler
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event GP_1RowDeleted As GP_1RowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Sub AddGP_1Row(ByVal row As GP_1Row)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Function AddGP_1Row(ByVal SITE_ID As String, ByVal CUST_ORDER_ID As String, ByVal CUST_ORDER_LINE_NO As Short, ByVal PART_ID As String, ByVal PRODUCT_CODE As String, ByVal MISC_REFERENCE As String, ByVal COMMODITY_CODE As String, ByVal CUSTOMER_ID As String, ByVal NAME As String, ByVal REFERENCE As String, ByVal CURRENCY_ID As String, ByVal DIST_NO As Short, ByVal DIST_COST As Decimal, ByVal PRIOR_DIST_COST As Decimal, ByVal DIST_NET_COST As Decimal, ByVal CO_SALESREP_ID As String, ByVal DIST_MATERIAL_COST As Decimal, ByVal DIST_LABOR_COST As Decimal, ByVal DIST_BURDEN_COST As Decimal, ByVal DIST_SERVICE_COST As Decimal, ByVal PRIOR_DIST_MATERIAL As Decimal, ByVal PRIOR_DIST_LABOR As Decimal, ByVal PRIOR_DIST_BURDEN As Decimal, ByVal PRIOR_DIST_SERVICE As Decimal, ByVal DIST_NET_MATERIAL As Decimal, ByVal DIST_NET_LABOR As Decimal, ByVal DIST_NET_BURDEN As Decimal, ByVal DIST_NET_SERVICE As Decimal, ByVal WAREHOUSE_ID As String, ByVal NATIVE_CURRENCY_ID As String) As GP_1Row
            Dim rowGP_1Row As GP_1Row = CType(Me.NewRow,GP_1Row)
            Dim columnValuesArray() As Object = New Object() {SITE_ID, CUST_ORDER_ID, CUST_ORDER_LINE_NO, PART_ID, PRODUCT_CODE, MISC_REFERENCE, COMMODITY_CODE, CUSTOMER_ID, NAME, REFERENCE, CURRENCY_ID, DIST_NO, DIST_COST, PRIOR_DIST_COST, DIST_NET_COST, CO_SALESREP_ID, DIST_MATERIAL_COST, DIST_LABOR_COST, DIST_BURDEN_COST, DIST_SERVICE_COST, PRIOR_DIST_MATERIAL, PRIOR_DIST_LABOR, PRIOR_DIST_BURDEN, PRIOR_DIST_SERVICE, DIST_NET_MATERIAL, DIST_NET_LABOR, DIST_NET_BURDEN, DIST_NET_SERVICE, WAREHOUSE_ID, Nothing, NATIVE_CURRENCY_ID}
            rowGP_1Row.ItemArray = columnValuesArray
            Me.Rows.Add(rowGP_1Row)
            Return rowGP_1Row
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Function AddGP_1Row(ByVal SITE_ID As String, ByVal CUST_ORDER_ID As String, ByVal CUST_ORDER_LINE_NO As Short, ByVal PART_ID As String, ByVal PRODUCT_CODE As String, ByVal MISC_REFERENCE As String, ByVal COMMODITY_CODE As String, ByVal CUSTOMER_ID As String, ByVal NAME As String, ByVal REFERENCE As String, ByVal CURRENCY_ID As String, ByVal DIST_NO As Short, ByVal DIST_COST As Decimal, ByVal PRIOR_DIST_COST As Decimal, ByVal CO_SALESREP_ID As String, ByVal DIST_MATERIAL_COST As Decimal, ByVal DIST_LABOR_COST As Decimal, ByVal DIST_BURDEN_COST As Decimal, ByVal DIST_SERVICE_COST As Decimal, ByVal PRIOR_DIST_MATERIAL As Decimal, ByVal PRIOR_DIST_LABOR As Decimal, ByVal PRIOR_DIST_BURDEN As Decimal, ByVal PRIOR_DIST_SERVICE As Decimal, ByVal WAREHOUSE_ID As String, ByVal NATIVE_CURRENCY_ID As String) As GP_1Row
            Dim rowGP_1Row As GP_1Row = CType(Me.NewRow,GP_1Row)
            Dim columnValuesArray() As Object = New Object() {SITE_ID, CUST_ORDER_ID, CUST_ORDER_LINE_NO, PART_ID, PRODUCT_CODE, MISC_REFERENCE, COMMODITY_CODE, CUSTOMER_ID, NAME, REFERENCE, CURRENCY_ID, DIST_NO, DIST_COST, PRIOR_DIST_COST, Nothing, CO_SALESREP_ID, DIST_MATERIAL_COST, DIST_LABOR_COST, DIST_BURDEN_COST, DIST_SERVICE_COST, PRIOR_DIST_MATERIAL, PRIOR_DIST_LABOR, PRIOR_DIST_BURDEN, PRIOR_DIST_SERVICE, Nothing, Nothing, Nothing, Nothing, WAREHOUSE_ID, Nothing, NATIVE_CURRENCY_ID}
            rowGP_1Row.ItemArray = columnValuesArray
            Me.Rows.Add(rowGP_1Row)
            Return rowGP_1Row
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As GP_1DataTable = CType(MyBase.Clone,GP_1DataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New GP_1DataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnSITE_ID = MyBase.Columns("SITE_ID")
            Me.columnCUST_ORDER_ID = MyBase.Columns("CUST_ORDER_ID")
            Me.columnCUST_ORDER_LINE_NO = MyBase.Columns("CUST_ORDER_LINE_NO")
            Me.columnPART_ID = MyBase.Columns("PART_ID")
            Me.columnPRODUCT_CODE = MyBase.Columns("PRODUCT_CODE")
            Me.columnMISC_REFERENCE = MyBase.Columns("MISC_REFERENCE")
            Me.columnCOMMODITY_CODE = MyBase.Columns("COMMODITY_CODE")
            Me.columnCUSTOMER_ID = MyBase.Columns("CUSTOMER_ID")
            Me.columnNAME = MyBase.Columns("NAME")
            Me.columnREFERENCE = MyBase.Columns("REFERENCE")
            Me.columnCURRENCY_ID = MyBase.Columns("CURRENCY_ID")
            Me.columnDIST_NO = MyBase.Columns("DIST_NO")
            Me.columnDIST_COST = MyBase.Columns("DIST_COST")
            Me.columnPRIOR_DIST_COST = MyBase.Columns("PRIOR_DIST_COST")
            Me.columnDIST_NET_COST = MyBase.Columns("DIST_NET_COST")
            Me.columnCO_SALESREP_ID = MyBase.Columns("CO_SALESREP_ID")
            Me.columnDIST_MATERIAL_COST = MyBase.Columns("DIST_MATERIAL_COST")
            Me.columnDIST_LABOR_COST = MyBase.Columns("DIST_LABOR_COST")
            Me.columnDIST_BURDEN_COST = MyBase.Columns("DIST_BURDEN_COST")
            Me.columnDIST_SERVICE_COST = MyBase.Columns("DIST_SERVICE_COST")
            Me.columnPRIOR_DIST_MATERIAL = MyBase.Columns("PRIOR_DIST_MATERIAL")
            Me.columnPRIOR_DIST_LABOR = MyBase.Columns("PRIOR_DIST_LABOR")
            Me.columnPRIOR_DIST_BURDEN = MyBase.Columns("PRIOR_DIST_BURDEN")
            Me.columnPRIOR_DIST_SERVICE = MyBase.Columns("PRIOR_DIST_SERVICE")
            Me.columnDIST_NET_MATERIAL = MyBase.Columns("DIST_NET_MATERIAL")
            Me.columnDIST_NET_LABOR = MyBase.Columns("DIST_NET_LABOR")
            Me.columnDIST_NET_BURDEN = MyBase.Columns("DIST_NET_BURDEN")
            Me.columnDIST_NET_SERVICE = MyBase.Columns("DIST_NET_SERVICE")
            Me.columnWAREHOUSE_ID = MyBase.Columns("WAREHOUSE_ID")
            Me.columnCUST_ORDER_LINE_ROWID = MyBase.Columns("CUST_ORDER_LINE_ROWID")
            Me.columnNATIVE_CURRENCY_ID = MyBase.Columns("NATIVE_CURRENCY_ID")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Private Sub InitClass()
            Me.columnSITE_ID = New Global.System.Data.DataColumn("SITE_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSITE_ID)
            Me.columnCUST_ORDER_ID = New Global.System.Data.DataColumn("CUST_ORDER_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCUST_ORDER_ID)
            Me.columnCUST_ORDER_LINE_NO = New Global.System.Data.DataColumn("CUST_ORDER_LINE_NO", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCUST_ORDER_LINE_NO)
            Me.columnPART_ID = New Global.System.Data.DataColumn("PART_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPART_ID)
            Me.columnPRODUCT_CODE = New Global.System.Data.DataColumn("PRODUCT_CODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPRODUCT_CODE)
            Me.columnMISC_REFERENCE = New Global.System.Data.DataColumn("MISC_REFERENCE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMISC_REFERENCE)
            Me.columnCOMMODITY_CODE = New Global.System.Data.DataColumn("COMMODITY_CODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCOMMODITY_CODE)
            Me.columnCUSTOMER_ID = New Global.System.Data.DataColumn("CUSTOMER_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCUSTOMER_ID)
            Me.columnNAME = New Global.System.Data.DataColumn("NAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNAME)
            Me.columnREFERENCE = New Global.System.Data.DataColumn("REFERENCE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnREFERENCE)
            Me.columnCURRENCY_ID = New Global.System.Data.DataColumn("CURRENCY_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCURRENCY_ID)
            Me.columnDIST_NO = New Global.System.Data.DataColumn("DIST_NO", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDIST_NO)
            Me.columnDIST_COST = New Global.System.Data.DataColumn("DIST_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDIST_COST)
            Me.columnPRIOR_DIST_COST = New Global.System.Data.DataColumn("PRIOR_DIST_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPRIOR_DIST_COST)
            Me.columnDIST_NET_COST = New Global.System.Data.DataColumn("DIST_NET_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDIST_NET_COST)
            Me.columnCO_SALESREP_ID = New Global.System.Data.DataColumn("CO_SALESREP_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCO_SALESREP_ID)
            Me.columnDIST_MATERIAL_COST = New Global.System.Data.DataColumn("DIST_MATERIAL_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDIST_MATERIAL_COST)
            Me.columnDIST_LABOR_COST = New Global.System.Data.DataColumn("DIST_LABOR_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDIST_LABOR_COST)
            Me.columnDIST_BURDEN_COST = New Global.System.Data.DataColumn("DIST_BURDEN_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDIST_BURDEN_COST)
            Me.columnDIST_SERVICE_COST = New Global.System.Data.DataColumn("DIST_SERVICE_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDIST_SERVICE_COST)
            Me.columnPRIOR_DIST_MATERIAL = New Global.System.Data.DataColumn("PRIOR_DIST_MATERIAL", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPRIOR_DIST_MATERIAL)
            Me.columnPRIOR_DIST_LABOR = New Global.System.Data.DataColumn("PRIOR_DIST_LABOR", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPRIOR_DIST_LABOR)
            Me.columnPRIOR_DIST_BURDEN = New Global.System.Data.DataColumn("PRIOR_DIST_BURDEN", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPRIOR_DIST_BURDEN)
            Me.columnPRIOR_DIST_SERVICE = New Global.System.Data.DataColumn("PRIOR_DIST_SERVICE", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPRIOR_DIST_SERVICE)
            Me.columnDIST_NET_MATERIAL = New Global.System.Data.DataColumn("DIST_NET_MATERIAL", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDIST_NET_MATERIAL)
            Me.columnDIST_NET_LABOR = New Global.System.Data.DataColumn("DIST_NET_LABOR", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDIST_NET_LABOR)
            Me.columnDIST_NET_BURDEN = New Global.System.Data.DataColumn("DIST_NET_BURDEN", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDIST_NET_BURDEN)
            Me.columnDIST_NET_SERVICE = New Global.System.Data.DataColumn("DIST_NET_SERVICE", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDIST_NET_SERVICE)
            Me.columnWAREHOUSE_ID = New Global.System.Data.DataColumn("WAREHOUSE_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWAREHOUSE_ID)
            Me.columnCUST_ORDER_LINE_ROWID = New Global.System.Data.DataColumn("CUST_ORDER_LINE_ROWID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCUST_ORDER_LINE_ROWID)
            Me.columnNATIVE_CURRENCY_ID = New Global.System.Data.DataColumn("NATIVE_CURRENCY_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNATIVE_CURRENCY_ID)
            Me.columnSITE_ID.DefaultValue = "''"
            Me.columnCUST_ORDER_ID.AllowDBNull = false
            Me.columnCUST_ORDER_LINE_NO.AllowDBNull = false
            Me.columnPART_ID.ReadOnly = true
            Me.columnPRODUCT_CODE.ReadOnly = true
            Me.columnCOMMODITY_CODE.ReadOnly = true
            Me.columnCUSTOMER_ID.AllowDBNull = false
            Me.columnCURRENCY_ID.AllowDBNull = false
            Me.columnDIST_NO.AllowDBNull = false
            Me.columnDIST_COST.ReadOnly = true
            Me.columnDIST_COST.DefaultValue = CType(0,Decimal)
            Me.columnPRIOR_DIST_COST.DefaultValue = CType(0,Decimal)
            Me.columnDIST_NET_COST.ReadOnly = true
            Me.columnDIST_NET_COST.DefaultValue = CType(0,Decimal)
            Me.columnCO_SALESREP_ID.ReadOnly = true
            Me.columnDIST_MATERIAL_COST.ReadOnly = true
            Me.columnDIST_LABOR_COST.ReadOnly = true
            Me.columnDIST_BURDEN_COST.ReadOnly = true
            Me.columnDIST_SERVICE_COST.ReadOnly = true
            Me.columnPRIOR_DIST_MATERIAL.DefaultValue = CType(0,Decimal)
            Me.columnPRIOR_DIST_LABOR.DefaultValue = CType(0,Decimal)
            Me.columnPRIOR_DIST_BURDEN.DefaultValue = CType(0,Decimal)
            Me.columnPRIOR_DIST_SERVICE.DefaultValue = CType(0,Decimal)
            Me.columnDIST_NET_MATERIAL.ReadOnly = true
            Me.columnDIST_NET_MATERIAL.DefaultValue = CType(0,Decimal)
            Me.columnDIST_NET_LABOR.ReadOnly = true
            Me.columnDIST_NET_LABOR.DefaultValue = CType(0,Decimal)
            Me.columnDIST_NET_BURDEN.ReadOnly = true
            Me.columnDIST_NET_BURDEN.DefaultValue = CType(0,Decimal)
            Me.columnDIST_NET_SERVICE.ReadOnly = true
            Me.columnDIST_NET_SERVICE.DefaultValue = CType(0,Decimal)
            Me.columnWAREHOUSE_ID.ReadOnly = true
            Me.columnCUST_ORDER_LINE_ROWID.AutoIncrement = true
            Me.columnCUST_ORDER_LINE_ROWID.AutoIncrementSeed = -1
            Me.columnCUST_ORDER_LINE_ROWID.AutoIncrementStep = -1
            Me.columnCUST_ORDER_LINE_ROWID.ReadOnly = true
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function NewGP_1Row() As GP_1Row
            Return CType(Me.NewRow,GP_1Row)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New GP_1Row(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(GP_1Row)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Private Sub InitExpressions()
            Me.DIST_NET_COSTColumn.Expression = "DIST_COST-PRIOR_DIST_COST"
            Me.DIST_NET_MATERIALColumn.Expression = "DIST_MATERIAL_COST - PRIOR_DIST_MATERIAL"
            Me.DIST_NET_LABORColumn.Expression = "DIST_LABOR_COST - PRIOR_DIST_LABOR"
            Me.DIST_NET_BURDENColumn.Expression = "DIST_BURDEN_COST - PRIOR_DIST_BURDEN"
            Me.DIST_NET_SERVICEColumn.Expression = "DIST_SERVICE_COST - PRIOR_DIST_SERVICE"
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent GP_1RowChanged(Me, New GP_1RowChangeEvent(CType(e.Row,GP_1Row), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent GP_1RowChanging(Me, New GP_1RowChangeEvent(CType(e.Row,GP_1Row), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent GP_1RowDeleted(Me, New GP_1RowChangeEvent(CType(e.Row,GP_1Row), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent GP_1RowDeleting(Me, New GP_1RowChangeEvent(CType(e.Row,GP_1Row), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub RemoveGP_1Row(ByVal row As GP_1Row)
            Me.Rows.Remove(row)
        End Sub
        
    End Class
    
End Class
