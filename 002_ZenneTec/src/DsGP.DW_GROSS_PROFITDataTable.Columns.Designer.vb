Option Strict Off
Option Explicit On

Partial Public Class DsGP
    Inherits Global.System.Data.DataSet
    
    Partial Public Class DW_GROSS_PROFITDataTable
        Inherits Global.System.Data.TypedTableBase(Of DW_GROSS_PROFITRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New()
            Me.New(False)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New(ByVal initExpressions As Boolean)
            MyBase.New
            Me.TableName = "TORSATRA_GROSS_PROFIT"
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
        Public ReadOnly Property ROW_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnROW_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property DBColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDB
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property PERIODColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPERIOD
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property SITE_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSITE_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property CURRENCY_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCURRENCY_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property CO_SALESREP_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCO_SALESREP_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property CUST_ORDER_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCUST_ORDER_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property CUST_ORDER_LINE_NOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCUST_ORDER_LINE_NO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property PART_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPART_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property DESCRIPTIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDESCRIPTION
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property COMMODITY_CODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCOMMODITY_CODE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property PRODUCT_CODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRODUCT_CODE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property SALES_AMOUNTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSALES_AMOUNT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property COSTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCOST
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property GPColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnGP
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property GP_PERCENTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnGP_PERCENT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property PART_UNIT_COST_REFColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPART_UNIT_COST_REF
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property PART_UNIT_PRICE_REFColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPART_UNIT_PRICE_REF
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property QTYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnQTY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property CUSTOMER_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCUSTOMER_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property MATERIAL_COSTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMATERIAL_COST
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property LABOR_COSTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLABOR_COST
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property BURDEN_COSTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBURDEN_COST
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property SERVICE_COSTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSERVICE_COST
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property SHIPTO_ADDR_NOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSHIPTO_ADDR_NO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property SHIPTO_NAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSHIPTO_NAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property SHIPTO_CITYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSHIPTO_CITY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property SHIPTO_STATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSHIPTO_STATE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property SHIPTO_ZIPCODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSHIPTO_ZIPCODE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property SHIPTO_COUNTRYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSHIPTO_COUNTRY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property TERRITORYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTERRITORY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property WAREHOUSE_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWAREHOUSE_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property CUST_ORDER_LINE_ROWIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCUST_ORDER_LINE_ROWID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property NATIVE_CURRENCY_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNATIVE_CURRENCY_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property GP_VERSIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnGP_VERSION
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As DW_GROSS_PROFITRow
            Get
                Return CType(Me.Rows(index),DW_GROSS_PROFITRow)
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Sub AddDW_GROSS_PROFITRow(ByVal row As DW_GROSS_PROFITRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Function AddDW_GROSS_PROFITRow( _
                    ByVal DB As String,  _
                    ByVal PERIOD As Date,  _
                    ByVal SITE_ID As String,  _
                    ByVal CURRENCY_ID As String,  _
                    ByVal CO_SALESREP_ID As String,  _
                    ByVal CUST_ORDER_ID As String,  _
                    ByVal CUST_ORDER_LINE_NO As Short,  _
                    ByVal PART_ID As String,  _
                    ByVal DESCRIPTION As String,  _
                    ByVal COMMODITY_CODE As String,  _
                    ByVal PRODUCT_CODE As String,  _
                    ByVal SALES_AMOUNT As Decimal,  _
                    ByVal COST As Decimal,  _
                    ByVal GP As Decimal,  _
                    ByVal GP_PERCENT As Decimal,  _
                    ByVal PART_UNIT_COST_REF As Decimal,  _
                    ByVal PART_UNIT_PRICE_REF As Decimal,  _
                    ByVal QTY As Decimal,  _
                    ByVal CUSTOMER_ID As String,  _
                    ByVal MATERIAL_COST As Decimal,  _
                    ByVal LABOR_COST As Decimal,  _
                    ByVal BURDEN_COST As Decimal,  _
                    ByVal SERVICE_COST As Decimal,  _
                    ByVal SHIPTO_ADDR_NO As Short,  _
                    ByVal SHIPTO_NAME As String,  _
                    ByVal SHIPTO_CITY As String,  _
                    ByVal SHIPTO_STATE As String,  _
                    ByVal SHIPTO_ZIPCODE As String,  _
                    ByVal SHIPTO_COUNTRY As String,  _
                    ByVal TERRITORY As String,  _
                    ByVal WAREHOUSE_ID As String,  _
                    ByVal CUST_ORDER_LINE_ROWID As Integer,  _
                    ByVal NATIVE_CURRENCY_ID As String,  _
                    ByVal GP_VERSION As Short) As DW_GROSS_PROFITRow
            Dim rowDW_GROSS_PROFITRow As DW_GROSS_PROFITRow = CType(Me.NewRow,DW_GROSS_PROFITRow)
            Dim columnValuesArray() As Object = New Object() {Nothing, DB, PERIOD, SITE_ID, CURRENCY_ID, CO_SALESREP_ID, CUST_ORDER_ID, CUST_ORDER_LINE_NO, PART_ID, DESCRIPTION, COMMODITY_CODE, PRODUCT_CODE, SALES_AMOUNT, COST, GP, GP_PERCENT, PART_UNIT_COST_REF, PART_UNIT_PRICE_REF, QTY, CUSTOMER_ID, MATERIAL_COST, LABOR_COST, BURDEN_COST, SERVICE_COST, SHIPTO_ADDR_NO, SHIPTO_NAME, SHIPTO_CITY, SHIPTO_STATE, SHIPTO_ZIPCODE, SHIPTO_COUNTRY, TERRITORY, WAREHOUSE_ID, CUST_ORDER_LINE_ROWID, NATIVE_CURRENCY_ID, GP_VERSION}
            rowDW_GROSS_PROFITRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowDW_GROSS_PROFITRow)
            Return rowDW_GROSS_PROFITRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Function AddDW_GROSS_PROFITRow( _
                    ByVal DB As String,  _
                    ByVal PERIOD As Date,  _
                    ByVal SITE_ID As String,  _
                    ByVal CURRENCY_ID As String,  _
                    ByVal CO_SALESREP_ID As String,  _
                    ByVal CUST_ORDER_ID As String,  _
                    ByVal CUST_ORDER_LINE_NO As Short,  _
                    ByVal PART_ID As String,  _
                    ByVal DESCRIPTION As String,  _
                    ByVal COMMODITY_CODE As String,  _
                    ByVal PRODUCT_CODE As String,  _
                    ByVal SALES_AMOUNT As Decimal,  _
                    ByVal COST As Decimal,  _
                    ByVal PART_UNIT_COST_REF As Decimal,  _
                    ByVal PART_UNIT_PRICE_REF As Decimal,  _
                    ByVal QTY As Decimal,  _
                    ByVal CUSTOMER_ID As String,  _
                    ByVal MATERIAL_COST As Decimal,  _
                    ByVal LABOR_COST As Decimal,  _
                    ByVal BURDEN_COST As Decimal,  _
                    ByVal SERVICE_COST As Decimal,  _
                    ByVal SHIPTO_ADDR_NO As Short,  _
                    ByVal SHIPTO_NAME As String,  _
                    ByVal SHIPTO_CITY As String,  _
                    ByVal SHIPTO_STATE As String,  _
                    ByVal SHIPTO_ZIPCODE As String,  _
                    ByVal SHIPTO_COUNTRY As String,  _
                    ByVal TERRITORY As String,  _
                    ByVal WAREHOUSE_ID As String,  _
                    ByVal CUST_ORDER_LINE_ROWID As Integer,  _
                    ByVal NATIVE_CURRENCY_ID As String,  _
                    ByVal GP_VERSION As Short) As DW_GROSS_PROFITRow
            Dim rowDW_GROSS_PROFITRow As DW_GROSS_PROFITRow = CType(Me.NewRow,DW_GROSS_PROFITRow)
            Dim columnValuesArray() As Object = New Object() {Nothing, DB, PERIOD, SITE_ID, CURRENCY_ID, CO_SALESREP_ID, CUST_ORDER_ID, CUST_ORDER_LINE_NO, PART_ID, DESCRIPTION, COMMODITY_CODE, PRODUCT_CODE, SALES_AMOUNT, COST, Nothing, Nothing, PART_UNIT_COST_REF, PART_UNIT_PRICE_REF, QTY, CUSTOMER_ID, MATERIAL_COST, LABOR_COST, BURDEN_COST, SERVICE_COST, SHIPTO_ADDR_NO, SHIPTO_NAME, SHIPTO_CITY, SHIPTO_STATE, SHIPTO_ZIPCODE, SHIPTO_COUNTRY, TERRITORY, WAREHOUSE_ID, CUST_ORDER_LINE_ROWID, NATIVE_CURRENCY_ID, GP_VERSION}
            rowDW_GROSS_PROFITRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowDW_GROSS_PROFITRow)
            Return rowDW_GROSS_PROFITRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function FindByROW_ID(ByVal ROW_ID As Integer) As DW_GROSS_PROFITRow
            Return CType(Me.Rows.Find(New Object() {ROW_ID}),DW_GROSS_PROFITRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As DW_GROSS_PROFITDataTable = (CType(MyBase.Clone,DW_GROSS_PROFITDataTable))
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New DW_GROSS_PROFITDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnROW_ID = MyBase.Columns("ROW_ID")
            Me.columnDB = MyBase.Columns("DB")
            Me.columnPERIOD = MyBase.Columns("PERIOD")
            Me.columnSITE_ID = MyBase.Columns("SITE_ID")
            Me.columnCURRENCY_ID = MyBase.Columns("CURRENCY_ID")
            Me.columnCO_SALESREP_ID = MyBase.Columns("CO_SALESREP_ID")
            Me.columnCUST_ORDER_ID = MyBase.Columns("CUST_ORDER_ID")
            Me.columnCUST_ORDER_LINE_NO = MyBase.Columns("CUST_ORDER_LINE_NO")
            Me.columnPART_ID = MyBase.Columns("PART_ID")
            Me.columnDESCRIPTION = MyBase.Columns("DESCRIPTION")
            Me.columnCOMMODITY_CODE = MyBase.Columns("COMMODITY_CODE")
            Me.columnPRODUCT_CODE = MyBase.Columns("PRODUCT_CODE")
            Me.columnSALES_AMOUNT = MyBase.Columns("SALES_AMOUNT")
            Me.columnCOST = MyBase.Columns("COST")
            Me.columnGP = MyBase.Columns("GP")
            Me.columnGP_PERCENT = MyBase.Columns("GP_Percent")
            Me.columnPART_UNIT_COST_REF = MyBase.Columns("PART_UNIT_COST_REF")
            Me.columnPART_UNIT_PRICE_REF = MyBase.Columns("PART_UNIT_PRICE_REF")
            Me.columnQTY = MyBase.Columns("QTY")
            Me.columnCUSTOMER_ID = MyBase.Columns("CUSTOMER_ID")
            Me.columnMATERIAL_COST = MyBase.Columns("MATERIAL_COST")
            Me.columnLABOR_COST = MyBase.Columns("LABOR_COST")
            Me.columnBURDEN_COST = MyBase.Columns("BURDEN_COST")
            Me.columnSERVICE_COST = MyBase.Columns("SERVICE_COST")
            Me.columnSHIPTO_ADDR_NO = MyBase.Columns("SHIPTO_ADDR_NO")
            Me.columnSHIPTO_NAME = MyBase.Columns("SHIPTO_NAME")
            Me.columnSHIPTO_CITY = MyBase.Columns("SHIPTO_CITY")
            Me.columnSHIPTO_STATE = MyBase.Columns("SHIPTO_STATE")
            Me.columnSHIPTO_ZIPCODE = MyBase.Columns("SHIPTO_ZIPCODE")
            Me.columnSHIPTO_COUNTRY = MyBase.Columns("SHIPTO_COUNTRY")
            Me.columnTERRITORY = MyBase.Columns("TERRITORY")
            Me.columnWAREHOUSE_ID = MyBase.Columns("WAREHOUSE_ID")
            Me.columnCUST_ORDER_LINE_ROWID = MyBase.Columns("CUST_ORDER_LINE_ROWID")
            Me.columnNATIVE_CURRENCY_ID = MyBase.Columns("NATIVE_CURRENCY_ID")
            Me.columnGP_VERSION = MyBase.Columns("GP_VERSION")
        End Sub
        
    End Class
    
End Class
