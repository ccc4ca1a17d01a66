Option Strict Off
Option Explicit On

Partial Public Class DsWIP
    Inherits Global.System.Data.DataSet

    <Global.System.Serializable(),
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>
    Partial Public Class WIP_CALCDataTable
        Inherits Global.System.Data.TypedTableBase(Of WIP_CALCRow)

        Private columnSiteId As Global.System.Data.DataColumn

        Private columnBASE_ID As Global.System.Data.DataColumn

        Private columnLOT_ID As Global.System.Data.DataColumn

        Private columnSPLIT_ID As Global.System.Data.DataColumn

        Private columnTRX_ACT_MATERIAL_COST As Global.System.Data.DataColumn

        Private columnTRX_ACT_BURDEN_COST As Global.System.Data.DataColumn

        Private columnTRX_ACT_SERVICE_COST As Global.System.Data.DataColumn

        Private columnLT_ACT_LABOR_COST As Global.System.Data.DataColumn

        Private columnLT_ACT_BURDEN_COST As Global.System.Data.DataColumn

        Private columnSER_ACT_SERVICE_COST As Global.System.Data.DataColumn

        Private columnSER_ACT_BURDEN_COST As Global.System.Data.DataColumn

        Private columnSER_ACT_FREIGHT As Global.System.Data.DataColumn

        Private columnPAY_MATERIAL_COST As Global.System.Data.DataColumn

        Private columnPAY_SERVICE_COST As Global.System.Data.DataColumn

        Private columnWIP_MATERIAL_COST As Global.System.Data.DataColumn

        Private columnWIP_LABOR_COST As Global.System.Data.DataColumn

        Private columnWIP_BURDEN_COST As Global.System.Data.DataColumn

        Private columnWIP_SERVICE_COST As Global.System.Data.DataColumn

        Private columnWIP_TOTAL_COST As Global.System.Data.DataColumn

        Private columnTRX_ACT_LABOR_COST As Global.System.Data.DataColumn

        Private columnSTATUS As Global.System.Data.DataColumn

        Private columnPART_ID As Global.System.Data.DataColumn

        Private columnDESIRED_QTY As Global.System.Data.DataColumn

        Private columnRECEIVED_QTY As Global.System.Data.DataColumn

        Private columnWO_PART_DESC As Global.System.Data.DataColumn

        Private columnPRODUCT_CODE As Global.System.Data.DataColumn

        Private columnCOMMODITY_CODE As Global.System.Data.DataColumn

        Private columnCLOSE_DATE As Global.System.Data.DataColumn

        Private columnCREATE_DATE As Global.System.Data.DataColumn

        Private columnWIP_BAL_SYS_CUR As Global.System.Data.DataColumn

        Private columnDIFFERENCE As Global.System.Data.DataColumn

        Private columnROWID As Global.System.Data.DataColumn

        Private columnSPLIT_TRANS_MATERIAL_COST As Global.System.Data.DataColumn

        Private columnSPLIT_TRANS_LABOR_COST As Global.System.Data.DataColumn

        Private columnSPLIT_TRANS_BURDEN_COST As Global.System.Data.DataColumn

        Private columnSPLIT_TRANS_SERVICE_COST As Global.System.Data.DataColumn

        Private columnWO_WANT_DATE As Global.System.Data.DataColumn

        Private columnCUST_ORDER_ID As Global.System.Data.DataColumn

        Private columnCUSTOMER_PO_REF As Global.System.Data.DataColumn

        Private columnCO_CURRENCY As Global.System.Data.DataColumn

        Private columnCUSTOMER_ID As Global.System.Data.DataColumn

        Private columnCUST_NAME As Global.System.Data.DataColumn

        Private columnCUSTOMER_PART_ID As Global.System.Data.DataColumn

        Private columnCO_DESIRED_SHIP_DATE As Global.System.Data.DataColumn

        Private columnCO_LINE_NO As Global.System.Data.DataColumn

        Private columnCO_LN_ORD_QTY As Global.System.Data.DataColumn

        Private columnCO_LN_TOT_SHIP_QTY As Global.System.Data.DataColumn

        Private columnCO_LN_TOT_AMNT_ORD_SYS_CUR As Global.System.Data.DataColumn

        Private columnCO_LN_TOT_AMNT_SHIP_SYS_CUR As Global.System.Data.DataColumn

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public Sub New()
            Me.New(False)
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public Sub New(ByVal initExpressions As Boolean)
            MyBase.New
            Me.TableName = "WIP_CALC"
            Me.BeginInit
            Me.InitClass
            If initExpressions Then
                Me.InitExpressions()
            End If
            Me.EndInit
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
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

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public ReadOnly Property SiteIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSiteId
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public ReadOnly Property BASE_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBASE_ID
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public ReadOnly Property LOT_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLOT_ID
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public ReadOnly Property SPLIT_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSPLIT_ID
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public ReadOnly Property TRX_ACT_MATERIAL_COSTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTRX_ACT_MATERIAL_COST
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public ReadOnly Property TRX_ACT_BURDEN_COSTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTRX_ACT_BURDEN_COST
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public ReadOnly Property TRX_ACT_SERVICE_COSTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTRX_ACT_SERVICE_COST
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public ReadOnly Property LT_ACT_LABOR_COSTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLT_ACT_LABOR_COST
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public ReadOnly Property LT_ACT_BURDEN_COSTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLT_ACT_BURDEN_COST
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public ReadOnly Property SER_ACT_SERVICE_COSTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSER_ACT_SERVICE_COST
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public ReadOnly Property SER_ACT_BURDEN_COSTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSER_ACT_BURDEN_COST
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public ReadOnly Property SER_ACT_FREIGHTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSER_ACT_FREIGHT
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public ReadOnly Property PAY_MATERIAL_COSTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPAY_MATERIAL_COST
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public ReadOnly Property PAY_SERVICE_COSTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPAY_SERVICE_COST
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public ReadOnly Property WIP_MATERIAL_COSTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWIP_MATERIAL_COST
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public ReadOnly Property WIP_LABOR_COSTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWIP_LABOR_COST
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public ReadOnly Property WIP_BURDEN_COSTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWIP_BURDEN_COST
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public ReadOnly Property WIP_SERVICE_COSTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWIP_SERVICE_COST
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public ReadOnly Property WIP_TOTAL_COSTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWIP_TOTAL_COST
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public ReadOnly Property TRX_ACT_LABOR_COSTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTRX_ACT_LABOR_COST
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public ReadOnly Property STATUSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTATUS
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public ReadOnly Property PART_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPART_ID
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public ReadOnly Property DESIRED_QTYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDESIRED_QTY
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public ReadOnly Property RECEIVED_QTYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRECEIVED_QTY
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public ReadOnly Property WO_PART_DESCColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWO_PART_DESC
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public ReadOnly Property PRODUCT_CODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRODUCT_CODE
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public ReadOnly Property COMMODITY_CODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCOMMODITY_CODE
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public ReadOnly Property CLOSE_DATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCLOSE_DATE
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public ReadOnly Property CREATE_DATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCREATE_DATE
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public ReadOnly Property WIP_BAL_SYS_CURColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWIP_BAL_SYS_CUR
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public ReadOnly Property DIFFERENCEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDIFFERENCE
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public ReadOnly Property ROWIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnROWID
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public ReadOnly Property SPLIT_TRANS_MATERIAL_COSTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSPLIT_TRANS_MATERIAL_COST
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public ReadOnly Property SPLIT_TRANS_LABOR_COSTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSPLIT_TRANS_LABOR_COST
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public ReadOnly Property SPLIT_TRANS_BURDEN_COSTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSPLIT_TRANS_BURDEN_COST
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public ReadOnly Property SPLIT_TRANS_SERVICE_COSTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSPLIT_TRANS_SERVICE_COST
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public ReadOnly Property WO_WANT_DATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWO_WANT_DATE
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public ReadOnly Property CUST_ORDER_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCUST_ORDER_ID
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public ReadOnly Property CUSTOMER_PO_REFColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCUSTOMER_PO_REF
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public ReadOnly Property CO_CURRENCYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCO_CURRENCY
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public ReadOnly Property CUSTOMER_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCUSTOMER_ID
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public ReadOnly Property CUST_NAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCUST_NAME
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public ReadOnly Property CUSTOMER_PART_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCUSTOMER_PART_ID
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public ReadOnly Property CO_DESIRED_SHIP_DATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCO_DESIRED_SHIP_DATE
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public ReadOnly Property CO_LINE_NOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCO_LINE_NO
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public ReadOnly Property CO_LN_ORD_QTYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCO_LN_ORD_QTY
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public ReadOnly Property CO_LN_TOT_SHIP_QTYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCO_LN_TOT_SHIP_QTY
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public ReadOnly Property CO_LN_TOT_AMNT_ORD_SYS_CURColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCO_LN_TOT_AMNT_ORD_SYS_CUR
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public ReadOnly Property CO_LN_TOT_AMNT_SHIP_SYS_CURColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCO_LN_TOT_AMNT_SHIP_SYS_CUR
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),
         Global.System.ComponentModel.Browsable(false)>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public Default ReadOnly Property Item(ByVal index As Integer) As WIP_CALCRow
            Get
                Return CType(Me.Rows(index), WIP_CALCRow)
            End Get
        End Property

        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public Event WIP_CALCRowChanging As WIP_CALCRowChangeEventHandler

        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public Event WIP_CALCRowChanged As WIP_CALCRowChangeEventHandler

        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
        Public Event WIP_CALCRowDeleting As WIP_CALCRowChangeEventHandler

    End Class

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>
    Private Sub InitExpressions()
        Me.WIP_CALC.WIP_MATERIAL_COSTColumn.Expression = "TRX_ACT_MATERIAL_COST + PAY_MATERIAL_COST + SPLIT_TRANS_MATERIAL_COST"
        Me.WIP_CALC.WIP_LABOR_COSTColumn.Expression = "TRX_ACT_LABOR_COST + LT_ACT_LABOR_COST + SPLIT_TRANS_LABOR_COST"
        Me.WIP_CALC.WIP_BURDEN_COSTColumn.Expression = "TRX_ACT_BURDEN_COST + LT_ACT_BURDEN_COST + SER_ACT_BURDEN_COST + SER_ACT_FR" &
    "EIGHT + SPLIT_TRANS_BURDEN_COST"
        Me.WIP_CALC.WIP_SERVICE_COSTColumn.Expression = "TRX_ACT_SERVICE_COST + SER_ACT_SERVICE_COST + PAY_SERVICE_COST + SPLIT_TRAN" &
    "S_SERVICE_COST"
        Me.WIP_CALC.WIP_TOTAL_COSTColumn.Expression = "WIP_MATERIAL_COST + WIP_LABOR_COST + WIP_BURDEN_COST + WIP_SERVICE_COST"
        Me.WIP_CALC.DIFFERENCEColumn.Expression = "WIP_BAL_SYS_CUR-WIP_TOTAL_COST"
        Me.TRX_DETAILS.TOT_COSTColumn.Expression = "ACT_MATERIAL_COST+ACT_LABOR_COST+ACT_BURDEN_COST+ACT_SERVICE_COST"
        Me.WIP_BALANCE_BY_GL.TotalColumn.Expression = "Material + Labor + Burden + Service"
        Me.WIP_BALANCE_BY_GL.DifferenceColumn.Expression = "Total - GLBalance"
        Me.GL_TRANS_DETAILS.TotalColumn.Expression = "Material + Labor + Burden + Service  "
    End Sub

End Class
