Option Strict Off
Option Explicit On

Partial Public Class DsWIP
    Inherits Global.System.Data.DataSet
    
    Partial Public Class WIP_CALCDataTable
        Inherits Global.System.Data.TypedTableBase(Of WIP_CALCRow)
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event WIP_CALCRowDeleted As WIP_CALCRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Sub AddWIP_CALCRow(ByVal row As WIP_CALCRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Function AddWIP_CALCRow( _
                    ByVal SiteId As String,  _
                    ByVal BASE_ID As String,  _
                    ByVal LOT_ID As String,  _
                    ByVal SPLIT_ID As String,  _
                    ByVal TRX_ACT_MATERIAL_COST As Decimal,  _
                    ByVal TRX_ACT_BURDEN_COST As Decimal,  _
                    ByVal TRX_ACT_SERVICE_COST As Decimal,  _
                    ByVal LT_ACT_LABOR_COST As Decimal,  _
                    ByVal LT_ACT_BURDEN_COST As Decimal,  _
                    ByVal SER_ACT_SERVICE_COST As Decimal,  _
                    ByVal SER_ACT_BURDEN_COST As Decimal,  _
                    ByVal SER_ACT_FREIGHT As Decimal,  _
                    ByVal PAY_MATERIAL_COST As Decimal,  _
                    ByVal PAY_SERVICE_COST As Decimal,  _
                    ByVal WIP_MATERIAL_COST As Decimal,  _
                    ByVal WIP_LABOR_COST As Decimal,  _
                    ByVal WIP_BURDEN_COST As Decimal,  _
                    ByVal WIP_SERVICE_COST As Decimal,  _
                    ByVal WIP_TOTAL_COST As Decimal,  _
                    ByVal TRX_ACT_LABOR_COST As Decimal,  _
                    ByVal STATUS As String,  _
                    ByVal PART_ID As String,  _
                    ByVal DESIRED_QTY As Decimal,  _
                    ByVal RECEIVED_QTY As Decimal,  _
                    ByVal WO_PART_DESC As String,  _
                    ByVal PRODUCT_CODE As String,  _
                    ByVal COMMODITY_CODE As String,  _
                    ByVal CLOSE_DATE As Date,  _
                    ByVal CREATE_DATE As Date,  _
                    ByVal WIP_BAL_SYS_CUR As Decimal,  _
                    ByVal DIFFERENCE As Decimal,  _
                    ByVal SPLIT_TRANS_MATERIAL_COST As Decimal,  _
                    ByVal SPLIT_TRANS_LABOR_COST As Decimal,  _
                    ByVal SPLIT_TRANS_BURDEN_COST As Decimal,  _
                    ByVal SPLIT_TRANS_SERVICE_COST As Decimal,  _
                    ByVal WO_WANT_DATE As Date,  _
                    ByVal CUST_ORDER_ID As String,  _
                    ByVal CUSTOMER_PO_REF As String,  _
                    ByVal CO_CURRENCY As String,  _
                    ByVal CUSTOMER_ID As String,  _
                    ByVal CUST_NAME As String,  _
                    ByVal CUSTOMER_PART_ID As String,  _
                    ByVal CO_DESIRED_SHIP_DATE As String,  _
                    ByVal CO_LINE_NO As Integer,  _
                    ByVal CO_LN_ORD_QTY As Decimal,  _
                    ByVal CO_LN_TOT_SHIP_QTY As Decimal,  _
                    ByVal CO_LN_TOT_AMNT_ORD_SYS_CUR As Decimal,  _
                    ByVal CO_LN_TOT_AMNT_SHIP_SYS_CUR As Decimal) As WIP_CALCRow
            Dim rowWIP_CALCRow As WIP_CALCRow = CType(Me.NewRow,WIP_CALCRow)
            Dim columnValuesArray() As Object = New Object() {SiteId, BASE_ID, LOT_ID, SPLIT_ID, TRX_ACT_MATERIAL_COST, TRX_ACT_BURDEN_COST, TRX_ACT_SERVICE_COST, LT_ACT_LABOR_COST, LT_ACT_BURDEN_COST, SER_ACT_SERVICE_COST, SER_ACT_BURDEN_COST, SER_ACT_FREIGHT, PAY_MATERIAL_COST, PAY_SERVICE_COST, WIP_MATERIAL_COST, WIP_LABOR_COST, WIP_BURDEN_COST, WIP_SERVICE_COST, WIP_TOTAL_COST, TRX_ACT_LABOR_COST, STATUS, PART_ID, DESIRED_QTY, RECEIVED_QTY, WO_PART_DESC, PRODUCT_CODE, COMMODITY_CODE, CLOSE_DATE, CREATE_DATE, WIP_BAL_SYS_CUR, DIFFERENCE, Nothing, SPLIT_TRANS_MATERIAL_COST, SPLIT_TRANS_LABOR_COST, SPLIT_TRANS_BURDEN_COST, SPLIT_TRANS_SERVICE_COST, WO_WANT_DATE, CUST_ORDER_ID, CUSTOMER_PO_REF, CO_CURRENCY, CUSTOMER_ID, CUST_NAME, CUSTOMER_PART_ID, CO_DESIRED_SHIP_DATE, CO_LINE_NO, CO_LN_ORD_QTY, CO_LN_TOT_SHIP_QTY, CO_LN_TOT_AMNT_ORD_SYS_CUR, CO_LN_TOT_AMNT_SHIP_SYS_CUR}
            rowWIP_CALCRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowWIP_CALCRow)
            Return rowWIP_CALCRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Function AddWIP_CALCRow( _
                    ByVal SiteId As String,  _
                    ByVal BASE_ID As String,  _
                    ByVal LOT_ID As String,  _
                    ByVal SPLIT_ID As String,  _
                    ByVal TRX_ACT_MATERIAL_COST As Decimal,  _
                    ByVal TRX_ACT_BURDEN_COST As Decimal,  _
                    ByVal TRX_ACT_SERVICE_COST As Decimal,  _
                    ByVal LT_ACT_LABOR_COST As Decimal,  _
                    ByVal LT_ACT_BURDEN_COST As Decimal,  _
                    ByVal SER_ACT_SERVICE_COST As Decimal,  _
                    ByVal SER_ACT_BURDEN_COST As Decimal,  _
                    ByVal SER_ACT_FREIGHT As Decimal,  _
                    ByVal PAY_MATERIAL_COST As Decimal,  _
                    ByVal PAY_SERVICE_COST As Decimal,  _
                    ByVal TRX_ACT_LABOR_COST As Decimal,  _
                    ByVal STATUS As String,  _
                    ByVal PART_ID As String,  _
                    ByVal DESIRED_QTY As Decimal,  _
                    ByVal RECEIVED_QTY As Decimal,  _
                    ByVal WO_PART_DESC As String,  _
                    ByVal PRODUCT_CODE As String,  _
                    ByVal COMMODITY_CODE As String,  _
                    ByVal CLOSE_DATE As Date,  _
                    ByVal CREATE_DATE As Date,  _
                    ByVal WIP_BAL_SYS_CUR As Decimal,  _
                    ByVal SPLIT_TRANS_MATERIAL_COST As Decimal,  _
                    ByVal SPLIT_TRANS_LABOR_COST As Decimal,  _
                    ByVal SPLIT_TRANS_BURDEN_COST As Decimal,  _
                    ByVal SPLIT_TRANS_SERVICE_COST As Decimal,  _
                    ByVal WO_WANT_DATE As Date,  _
                    ByVal CUST_ORDER_ID As String,  _
                    ByVal CUSTOMER_PO_REF As String,  _
                    ByVal CO_CURRENCY As String,  _
                    ByVal CUSTOMER_ID As String,  _
                    ByVal CUST_NAME As String,  _
                    ByVal CUSTOMER_PART_ID As String,  _
                    ByVal CO_DESIRED_SHIP_DATE As String,  _
                    ByVal CO_LINE_NO As Integer,  _
                    ByVal CO_LN_ORD_QTY As Decimal,  _
                    ByVal CO_LN_TOT_SHIP_QTY As Decimal,  _
                    ByVal CO_LN_TOT_AMNT_ORD_SYS_CUR As Decimal,  _
                    ByVal CO_LN_TOT_AMNT_SHIP_SYS_CUR As Decimal) As WIP_CALCRow
            Dim rowWIP_CALCRow As WIP_CALCRow = CType(Me.NewRow,WIP_CALCRow)
            Dim columnValuesArray() As Object = New Object() {SiteId, BASE_ID, LOT_ID, SPLIT_ID, TRX_ACT_MATERIAL_COST, TRX_ACT_BURDEN_COST, TRX_ACT_SERVICE_COST, LT_ACT_LABOR_COST, LT_ACT_BURDEN_COST, SER_ACT_SERVICE_COST, SER_ACT_BURDEN_COST, SER_ACT_FREIGHT, PAY_MATERIAL_COST, PAY_SERVICE_COST, Nothing, Nothing, Nothing, Nothing, Nothing, TRX_ACT_LABOR_COST, STATUS, PART_ID, DESIRED_QTY, RECEIVED_QTY, WO_PART_DESC, PRODUCT_CODE, COMMODITY_CODE, CLOSE_DATE, CREATE_DATE, WIP_BAL_SYS_CUR, Nothing, Nothing, SPLIT_TRANS_MATERIAL_COST, SPLIT_TRANS_LABOR_COST, SPLIT_TRANS_BURDEN_COST, SPLIT_TRANS_SERVICE_COST, WO_WANT_DATE, CUST_ORDER_ID, CUSTOMER_PO_REF, CO_CURRENCY, CUSTOMER_ID, CUST_NAME, CUSTOMER_PART_ID, CO_DESIRED_SHIP_DATE, CO_LINE_NO, CO_LN_ORD_QTY, CO_LN_TOT_SHIP_QTY, CO_LN_TOT_AMNT_ORD_SYS_CUR, CO_LN_TOT_AMNT_SHIP_SYS_CUR}
            rowWIP_CALCRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowWIP_CALCRow)
            Return rowWIP_CALCRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As WIP_CALCDataTable = CType(MyBase.Clone,WIP_CALCDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New WIP_CALCDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnSiteId = MyBase.Columns("SiteId")
            Me.columnBASE_ID = MyBase.Columns("BASE_ID")
            Me.columnLOT_ID = MyBase.Columns("LOT_ID")
            Me.columnSPLIT_ID = MyBase.Columns("SPLIT_ID")
            Me.columnTRX_ACT_MATERIAL_COST = MyBase.Columns("TRX_ACT_MATERIAL_COST")
            Me.columnTRX_ACT_BURDEN_COST = MyBase.Columns("TRX_ACT_BURDEN_COST")
            Me.columnTRX_ACT_SERVICE_COST = MyBase.Columns("TRX_ACT_SERVICE_COST")
            Me.columnLT_ACT_LABOR_COST = MyBase.Columns("LT_ACT_LABOR_COST")
            Me.columnLT_ACT_BURDEN_COST = MyBase.Columns("LT_ACT_BURDEN_COST")
            Me.columnSER_ACT_SERVICE_COST = MyBase.Columns("SER_ACT_SERVICE_COST")
            Me.columnSER_ACT_BURDEN_COST = MyBase.Columns("SER_ACT_BURDEN_COST")
            Me.columnSER_ACT_FREIGHT = MyBase.Columns("SER_ACT_FREIGHT")
            Me.columnPAY_MATERIAL_COST = MyBase.Columns("PAY_MATERIAL_COST")
            Me.columnPAY_SERVICE_COST = MyBase.Columns("PAY_SERVICE_COST")
            Me.columnWIP_MATERIAL_COST = MyBase.Columns("WIP_MATERIAL_COST")
            Me.columnWIP_LABOR_COST = MyBase.Columns("WIP_LABOR_COST")
            Me.columnWIP_BURDEN_COST = MyBase.Columns("WIP_BURDEN_COST")
            Me.columnWIP_SERVICE_COST = MyBase.Columns("WIP_SERVICE_COST")
            Me.columnWIP_TOTAL_COST = MyBase.Columns("WIP_TOTAL_COST")
            Me.columnTRX_ACT_LABOR_COST = MyBase.Columns("TRX_ACT_LABOR_COST")
            Me.columnSTATUS = MyBase.Columns("STATUS")
            Me.columnPART_ID = MyBase.Columns("PART_ID")
            Me.columnDESIRED_QTY = MyBase.Columns("DESIRED_QTY")
            Me.columnRECEIVED_QTY = MyBase.Columns("RECEIVED_QTY")
            Me.columnWO_PART_DESC = MyBase.Columns("WO_PART_DESC")
            Me.columnPRODUCT_CODE = MyBase.Columns("PRODUCT_CODE")
            Me.columnCOMMODITY_CODE = MyBase.Columns("COMMODITY_CODE")
            Me.columnCLOSE_DATE = MyBase.Columns("CLOSE_DATE")
            Me.columnCREATE_DATE = MyBase.Columns("CREATE_DATE")
            Me.columnWIP_BAL_SYS_CUR = MyBase.Columns("WIP_BAL_SYS_CUR")
            Me.columnDIFFERENCE = MyBase.Columns("DIFFERENCE")
            Me.columnROWID = MyBase.Columns("ROWID")
            Me.columnSPLIT_TRANS_MATERIAL_COST = MyBase.Columns("SPLIT_TRANS_MATERIAL_COST")
            Me.columnSPLIT_TRANS_LABOR_COST = MyBase.Columns("SPLIT_TRANS_LABOR_COST")
            Me.columnSPLIT_TRANS_BURDEN_COST = MyBase.Columns("SPLIT_TRANS_BURDEN_COST")
            Me.columnSPLIT_TRANS_SERVICE_COST = MyBase.Columns("SPLIT_TRANS_SERVICE_COST")
            Me.columnWO_WANT_DATE = MyBase.Columns("WO_WANT_DATE")
            Me.columnCUST_ORDER_ID = MyBase.Columns("CUST_ORDER_ID")
            Me.columnCUSTOMER_PO_REF = MyBase.Columns("CUSTOMER_PO_REF")
            Me.columnCO_CURRENCY = MyBase.Columns("CO_CURRENCY")
            Me.columnCUSTOMER_ID = MyBase.Columns("CUSTOMER_ID")
            Me.columnCUST_NAME = MyBase.Columns("CUST_NAME")
            Me.columnCUSTOMER_PART_ID = MyBase.Columns("CUSTOMER_PART_ID")
            Me.columnCO_DESIRED_SHIP_DATE = MyBase.Columns("CO_DESIRED_SHIP_DATE")
            Me.columnCO_LINE_NO = MyBase.Columns("CO_LINE_NO")
            Me.columnCO_LN_ORD_QTY = MyBase.Columns("CO_LN_ORD_QTY")
            Me.columnCO_LN_TOT_SHIP_QTY = MyBase.Columns("CO_LN_TOT_SHIP_QTY")
            Me.columnCO_LN_TOT_AMNT_ORD_SYS_CUR = MyBase.Columns("CO_LN_TOT_AMNT_ORD_SYS_CUR")
            Me.columnCO_LN_TOT_AMNT_SHIP_SYS_CUR = MyBase.Columns("CO_LN_TOT_AMNT_SHIP_SYS_CUR")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Private Sub InitClass()
            Me.columnSiteId = New Global.System.Data.DataColumn("SiteId", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSiteId)
            Me.columnBASE_ID = New Global.System.Data.DataColumn("BASE_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBASE_ID)
            Me.columnLOT_ID = New Global.System.Data.DataColumn("LOT_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLOT_ID)
            Me.columnSPLIT_ID = New Global.System.Data.DataColumn("SPLIT_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSPLIT_ID)
            Me.columnTRX_ACT_MATERIAL_COST = New Global.System.Data.DataColumn("TRX_ACT_MATERIAL_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTRX_ACT_MATERIAL_COST)
            Me.columnTRX_ACT_BURDEN_COST = New Global.System.Data.DataColumn("TRX_ACT_BURDEN_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTRX_ACT_BURDEN_COST)
            Me.columnTRX_ACT_SERVICE_COST = New Global.System.Data.DataColumn("TRX_ACT_SERVICE_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTRX_ACT_SERVICE_COST)
            Me.columnLT_ACT_LABOR_COST = New Global.System.Data.DataColumn("LT_ACT_LABOR_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLT_ACT_LABOR_COST)
            Me.columnLT_ACT_BURDEN_COST = New Global.System.Data.DataColumn("LT_ACT_BURDEN_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLT_ACT_BURDEN_COST)
            Me.columnSER_ACT_SERVICE_COST = New Global.System.Data.DataColumn("SER_ACT_SERVICE_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSER_ACT_SERVICE_COST)
            Me.columnSER_ACT_BURDEN_COST = New Global.System.Data.DataColumn("SER_ACT_BURDEN_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSER_ACT_BURDEN_COST)
            Me.columnSER_ACT_FREIGHT = New Global.System.Data.DataColumn("SER_ACT_FREIGHT", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSER_ACT_FREIGHT)
            Me.columnPAY_MATERIAL_COST = New Global.System.Data.DataColumn("PAY_MATERIAL_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPAY_MATERIAL_COST)
            Me.columnPAY_SERVICE_COST = New Global.System.Data.DataColumn("PAY_SERVICE_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPAY_SERVICE_COST)
            Me.columnWIP_MATERIAL_COST = New Global.System.Data.DataColumn("WIP_MATERIAL_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWIP_MATERIAL_COST)
            Me.columnWIP_LABOR_COST = New Global.System.Data.DataColumn("WIP_LABOR_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWIP_LABOR_COST)
            Me.columnWIP_BURDEN_COST = New Global.System.Data.DataColumn("WIP_BURDEN_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWIP_BURDEN_COST)
            Me.columnWIP_SERVICE_COST = New Global.System.Data.DataColumn("WIP_SERVICE_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWIP_SERVICE_COST)
            Me.columnWIP_TOTAL_COST = New Global.System.Data.DataColumn("WIP_TOTAL_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWIP_TOTAL_COST)
            Me.columnTRX_ACT_LABOR_COST = New Global.System.Data.DataColumn("TRX_ACT_LABOR_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTRX_ACT_LABOR_COST)
            Me.columnSTATUS = New Global.System.Data.DataColumn("STATUS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTATUS)
            Me.columnPART_ID = New Global.System.Data.DataColumn("PART_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPART_ID)
            Me.columnDESIRED_QTY = New Global.System.Data.DataColumn("DESIRED_QTY", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDESIRED_QTY)
            Me.columnRECEIVED_QTY = New Global.System.Data.DataColumn("RECEIVED_QTY", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRECEIVED_QTY)
            Me.columnWO_PART_DESC = New Global.System.Data.DataColumn("WO_PART_DESC", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWO_PART_DESC)
            Me.columnPRODUCT_CODE = New Global.System.Data.DataColumn("PRODUCT_CODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPRODUCT_CODE)
            Me.columnCOMMODITY_CODE = New Global.System.Data.DataColumn("COMMODITY_CODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCOMMODITY_CODE)
            Me.columnCLOSE_DATE = New Global.System.Data.DataColumn("CLOSE_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCLOSE_DATE)
            Me.columnCREATE_DATE = New Global.System.Data.DataColumn("CREATE_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCREATE_DATE)
            Me.columnWIP_BAL_SYS_CUR = New Global.System.Data.DataColumn("WIP_BAL_SYS_CUR", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWIP_BAL_SYS_CUR)
            Me.columnDIFFERENCE = New Global.System.Data.DataColumn("DIFFERENCE", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDIFFERENCE)
            Me.columnROWID = New Global.System.Data.DataColumn("ROWID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnROWID)
            Me.columnSPLIT_TRANS_MATERIAL_COST = New Global.System.Data.DataColumn("SPLIT_TRANS_MATERIAL_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSPLIT_TRANS_MATERIAL_COST)
            Me.columnSPLIT_TRANS_LABOR_COST = New Global.System.Data.DataColumn("SPLIT_TRANS_LABOR_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSPLIT_TRANS_LABOR_COST)
            Me.columnSPLIT_TRANS_BURDEN_COST = New Global.System.Data.DataColumn("SPLIT_TRANS_BURDEN_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSPLIT_TRANS_BURDEN_COST)
            Me.columnSPLIT_TRANS_SERVICE_COST = New Global.System.Data.DataColumn("SPLIT_TRANS_SERVICE_COST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSPLIT_TRANS_SERVICE_COST)
            Me.columnWO_WANT_DATE = New Global.System.Data.DataColumn("WO_WANT_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWO_WANT_DATE)
            Me.columnCUST_ORDER_ID = New Global.System.Data.DataColumn("CUST_ORDER_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCUST_ORDER_ID)
            Me.columnCUSTOMER_PO_REF = New Global.System.Data.DataColumn("CUSTOMER_PO_REF", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCUSTOMER_PO_REF)
            Me.columnCO_CURRENCY = New Global.System.Data.DataColumn("CO_CURRENCY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCO_CURRENCY)
            Me.columnCUSTOMER_ID = New Global.System.Data.DataColumn("CUSTOMER_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCUSTOMER_ID)
            Me.columnCUST_NAME = New Global.System.Data.DataColumn("CUST_NAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCUST_NAME)
            Me.columnCUSTOMER_PART_ID = New Global.System.Data.DataColumn("CUSTOMER_PART_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCUSTOMER_PART_ID)
            Me.columnCO_DESIRED_SHIP_DATE = New Global.System.Data.DataColumn("CO_DESIRED_SHIP_DATE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCO_DESIRED_SHIP_DATE)
            Me.columnCO_LINE_NO = New Global.System.Data.DataColumn("CO_LINE_NO", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCO_LINE_NO)
            Me.columnCO_LN_ORD_QTY = New Global.System.Data.DataColumn("CO_LN_ORD_QTY", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCO_LN_ORD_QTY)
            Me.columnCO_LN_TOT_SHIP_QTY = New Global.System.Data.DataColumn("CO_LN_TOT_SHIP_QTY", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCO_LN_TOT_SHIP_QTY)
            Me.columnCO_LN_TOT_AMNT_ORD_SYS_CUR = New Global.System.Data.DataColumn("CO_LN_TOT_AMNT_ORD_SYS_CUR", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCO_LN_TOT_AMNT_ORD_SYS_CUR)
            Me.columnCO_LN_TOT_AMNT_SHIP_SYS_CUR = New Global.System.Data.DataColumn("CO_LN_TOT_AMNT_SHIP_SYS_CUR", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCO_LN_TOT_AMNT_SHIP_SYS_CUR)
            Me.columnSiteId.Caption = "Site Id"
            Me.columnBASE_ID.AllowDBNull = false
            Me.columnBASE_ID.MaxLength = 30
            Me.columnLOT_ID.AllowDBNull = false
            Me.columnLOT_ID.MaxLength = 3
            Me.columnSPLIT_ID.AllowDBNull = false
            Me.columnSPLIT_ID.MaxLength = 3
            Me.columnWIP_MATERIAL_COST.ReadOnly = true
            Me.columnWIP_MATERIAL_COST.DefaultValue = CType(0,Decimal)
            Me.columnWIP_LABOR_COST.ReadOnly = true
            Me.columnWIP_LABOR_COST.DefaultValue = CType(0,Decimal)
            Me.columnWIP_BURDEN_COST.ReadOnly = true
            Me.columnWIP_BURDEN_COST.DefaultValue = CType(0,Decimal)
            Me.columnWIP_SERVICE_COST.ReadOnly = true
            Me.columnWIP_SERVICE_COST.DefaultValue = CType(0,Decimal)
            Me.columnWIP_TOTAL_COST.ReadOnly = true
            Me.columnWIP_TOTAL_COST.DefaultValue = CType(0,Decimal)
            Me.columnSTATUS.AllowDBNull = false
            Me.columnSTATUS.MaxLength = 1
            Me.columnRECEIVED_QTY.AllowDBNull = false
            Me.columnCREATE_DATE.AllowDBNull = false
            Me.columnWIP_BAL_SYS_CUR.DefaultValue = CType(0,Decimal)
            Me.columnDIFFERENCE.ReadOnly = true
            Me.columnDIFFERENCE.DefaultValue = CType(0,Decimal)
            Me.columnROWID.AutoIncrement = true
            Me.columnROWID.AutoIncrementSeed = -1
            Me.columnROWID.AutoIncrementStep = -1
            Me.columnROWID.AllowDBNull = false
            Me.columnROWID.ReadOnly = true
            Me.columnSPLIT_TRANS_MATERIAL_COST.DefaultValue = CType(0,Decimal)
            Me.columnSPLIT_TRANS_LABOR_COST.DefaultValue = CType(0,Decimal)
            Me.columnSPLIT_TRANS_BURDEN_COST.DefaultValue = CType(0,Decimal)
            Me.columnSPLIT_TRANS_SERVICE_COST.DefaultValue = CType(0,Decimal)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function NewWIP_CALCRow() As WIP_CALCRow
            Return CType(Me.NewRow,WIP_CALCRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New WIP_CALCRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(WIP_CALCRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Private Sub InitExpressions()
            Me.WIP_MATERIAL_COSTColumn.Expression = "TRX_ACT_MATERIAL_COST + PAY_MATERIAL_COST + SPLIT_TRANS_MATERIAL_COST"
            Me.WIP_LABOR_COSTColumn.Expression = "TRX_ACT_LABOR_COST + LT_ACT_LABOR_COST + SPLIT_TRANS_LABOR_COST"
            Me.WIP_BURDEN_COSTColumn.Expression = "TRX_ACT_BURDEN_COST + LT_ACT_BURDEN_COST + SER_ACT_BURDEN_COST + SER_ACT_FREIGH"& _ 
                "T + SPLIT_TRANS_BURDEN_COST"
            Me.WIP_SERVICE_COSTColumn.Expression = "TRX_ACT_SERVICE_COST + SER_ACT_SERVICE_COST + PAY_SERVICE_COST + SPLIT_TRANS_SE"& _ 
                "RVICE_COST"
            Me.WIP_TOTAL_COSTColumn.Expression = "WIP_MATERIAL_COST + WIP_LABOR_COST + WIP_BURDEN_COST + WIP_SERVICE_COST"
            Me.DIFFERENCEColumn.Expression = "WIP_BAL_SYS_CUR-WIP_TOTAL_COST"
        End Sub
        
    End Class
    
End Class
