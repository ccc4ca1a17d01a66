Partial Class FWIP
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("WIP_CALC", -1)
        Dim UltraGridColumn44 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SiteId", -1, Nothing, 369398360, 1, 0)
        Dim UltraGridColumn45 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BASE_ID", -1, Nothing, 369398360, 2, 0)
        Dim UltraGridColumn46 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LOT_ID", -1, Nothing, 369398360, 3, 0)
        Dim UltraGridColumn47 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SPLIT_ID", -1, Nothing, 369398360, 4, 0)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TRX_ACT_MATERIAL_COST", -1, Nothing, 369398362, 0, 0)
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraGridColumn25 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TRX_ACT_BURDEN_COST", -1, Nothing, 369398362, 2, 0)
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraGridColumn26 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TRX_ACT_SERVICE_COST", -1, Nothing, 369398362, 3, 0)
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LT_ACT_LABOR_COST", -1, Nothing, 369398363, 0, 0)
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LT_ACT_BURDEN_COST", -1, Nothing, 369398363, 1, 0)
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraGridColumn27 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SER_ACT_SERVICE_COST", -1, Nothing, 369398364, 0, 0)
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraGridColumn28 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SER_ACT_BURDEN_COST", -1, Nothing, 369398364, 1, 0)
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraGridColumn29 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SER_ACT_FREIGHT", -1, Nothing, 369398364, 2, 0)
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PAY_MATERIAL_COST", -1, Nothing, 369398365, 0, 0)
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PAY_SERVICE_COST", -1, Nothing, 369398365, 1, 0)
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("WIP_MATERIAL_COST", -1, Nothing, 369398361, 0, 0)
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("WIP_LABOR_COST", -1, Nothing, 369398361, 1, 0)
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("WIP_BURDEN_COST", -1, Nothing, 369398361, 2, 0)
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("WIP_SERVICE_COST", -1, Nothing, 369398361, 3, 0)
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("WIP_TOTAL_COST", -1, Nothing, 369398361, 4, 0)
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TRX_ACT_LABOR_COST", -1, Nothing, 369398362, 1, 0)
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraGridColumn22 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("STATUS", -1, Nothing, 369398360, 5, 0)
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance84 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ConditionValueAppearance2 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, CObj("R"), False, GetType(String)), New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, CObj("F"), False, GetType(String)), New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, CObj("C"), False, GetType(String)), New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, CObj("U"), False, GetType(String)), New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, CObj("X"), False, GetType(String))}, New Infragistics.Win.Appearance() {Appearance18, Appearance19, Appearance20, Appearance21, Appearance84})
        Dim UltraGridColumn23 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PART_ID", -1, Nothing, 369398360, 6, 0)
        Dim UltraGridColumn50 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DESIRED_QTY", -1, Nothing, 369398360, 13, 0)
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraGridColumn51 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RECEIVED_QTY", -1, Nothing, 369398360, 14, 0)
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraGridColumn24 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("WO_PART_DESC", -1, Nothing, 369398360, 7, 0)
        Dim UltraGridColumn32 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PRODUCT_CODE", -1, Nothing, 369398360, 8, 0)
        Dim UltraGridColumn33 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("COMMODITY_CODE", -1, Nothing, 369398360, 9, 0)
        Dim UltraGridColumn34 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CLOSE_DATE", -1, Nothing, 369398360, 12, 0)
        Dim UltraGridColumn35 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CREATE_DATE", -1, Nothing, 369398360, 10, 0)
        Dim UltraGridColumn14 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("WIP_BAL_SYS_CUR", -1, Nothing, 369398366, 0, 0)
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraGridColumn15 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DIFFERENCE", -1, Nothing, 369398366, 1, 0)
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ConditionValueAppearance3 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.NotEquals, CObj("0"), False, GetType(String))}, New Infragistics.Win.Appearance() {Appearance26})
        Dim UltraGridColumn36 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ROWID", -1, Nothing, 369398360, 0, 0)
        Dim UltraGridColumn37 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SPLIT_TRANS_MATERIAL_COST", -1, Nothing, 369398367, 0, 0)
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraGridColumn38 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SPLIT_TRANS_LABOR_COST", -1, Nothing, 369398367, 1, 0)
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraGridColumn39 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SPLIT_TRANS_BURDEN_COST", -1, Nothing, 369398367, 2, 0)
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraGridColumn40 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SPLIT_TRANS_SERVICE_COST", -1, Nothing, 369398367, 3, 0)
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraGridColumn30 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("WO_WANT_DATE", -1, Nothing, 369398360, 11, 0)
        Dim UltraGridColumn52 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CUST_ORDER_ID", -1, Nothing, 369398368, 0, 0)
        Dim UltraGridColumn53 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CUSTOMER_PO_REF", -1, Nothing, 369398368, 1, 0)
        Dim UltraGridColumn54 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CO_CURRENCY", -1, Nothing, 369398368, 2, 0)
        Dim UltraGridColumn55 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CUSTOMER_ID", -1, Nothing, 369398368, 3, 0)
        Dim UltraGridColumn56 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CUST_NAME", -1, Nothing, 369398368, 4, 0)
        Dim UltraGridColumn57 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CUSTOMER_PART_ID", -1, Nothing, 369398368, 6, 0)
        Dim UltraGridColumn58 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CO_DESIRED_SHIP_DATE", -1, Nothing, 369398368, 5, 0)
        Dim UltraGridColumn59 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CO_LINE_NO", -1, Nothing, 369398368, 7, 0)
        Dim UltraGridColumn60 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CO_LN_ORD_QTY", -1, Nothing, 369398368, 8, 0)
        Dim UltraGridColumn61 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CO_LN_TOT_SHIP_QTY", -1, Nothing, 369398368, 9, 0)
        Dim UltraGridColumn62 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CO_LN_TOT_AMNT_ORD_SYS_CUR", -1, Nothing, 369398368, 10, 0)
        Dim UltraGridColumn63 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CO_LN_TOT_AMNT_SHIP_SYS_CUR", -1, Nothing, 369398368, 11, 0)
        Dim UltraGridGroup1 As Infragistics.Win.UltraWinGrid.UltraGridGroup = New Infragistics.Win.UltraWinGrid.UltraGridGroup("Work Order Info", 369398360)
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraGridGroup2 As Infragistics.Win.UltraWinGrid.UltraGridGroup = New Infragistics.Win.UltraWinGrid.UltraGridGroup("WIP", 369398361)
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraGridGroup3 As Infragistics.Win.UltraWinGrid.UltraGridGroup = New Infragistics.Win.UltraWinGrid.UltraGridGroup("Trans Info", 369398362)
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraGridGroup4 As Infragistics.Win.UltraWinGrid.UltraGridGroup = New Infragistics.Win.UltraWinGrid.UltraGridGroup("NewGroup3", 369398363)
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraGridGroup5 As Infragistics.Win.UltraWinGrid.UltraGridGroup = New Infragistics.Win.UltraWinGrid.UltraGridGroup("Outside Services Info", 369398364)
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraGridGroup6 As Infragistics.Win.UltraWinGrid.UltraGridGroup = New Infragistics.Win.UltraWinGrid.UltraGridGroup("Invoices Info", 369398365)
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraGridGroup7 As Infragistics.Win.UltraWinGrid.UltraGridGroup = New Infragistics.Win.UltraWinGrid.UltraGridGroup("WIP Balances", 369398366)
        Dim UltraGridGroup8 As Infragistics.Win.UltraWinGrid.UltraGridGroup = New Infragistics.Win.UltraWinGrid.UltraGridGroup("Split Trans Info", 369398367)
        Dim UltraGridGroup9 As Infragistics.Win.UltraWinGrid.UltraGridGroup = New Infragistics.Win.UltraWinGrid.UltraGridGroup("Cust Order Info", 369398368)
        Dim SummarySettings1 As Infragistics.Win.UltraWinGrid.SummarySettings = New Infragistics.Win.UltraWinGrid.SummarySettings("", Infragistics.Win.UltraWinGrid.SummaryType.Sum, Nothing, "WIP_MATERIAL_COST", 14, True, "WIP_CALC", 0, Infragistics.Win.UltraWinGrid.SummaryPosition.UseSummaryPositionColumn, Nothing, -1, False)
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim SummarySettings2 As Infragistics.Win.UltraWinGrid.SummarySettings = New Infragistics.Win.UltraWinGrid.SummarySettings("", Infragistics.Win.UltraWinGrid.SummaryType.Sum, Nothing, "WIP_LABOR_COST", 15, True, "WIP_CALC", 0, Infragistics.Win.UltraWinGrid.SummaryPosition.UseSummaryPositionColumn, Nothing, -1, False)
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim SummarySettings3 As Infragistics.Win.UltraWinGrid.SummarySettings = New Infragistics.Win.UltraWinGrid.SummarySettings("", Infragistics.Win.UltraWinGrid.SummaryType.Sum, Nothing, "WIP_BURDEN_COST", 16, True, "WIP_CALC", 0, Infragistics.Win.UltraWinGrid.SummaryPosition.UseSummaryPositionColumn, Nothing, -1, False)
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim SummarySettings4 As Infragistics.Win.UltraWinGrid.SummarySettings = New Infragistics.Win.UltraWinGrid.SummarySettings("", Infragistics.Win.UltraWinGrid.SummaryType.Sum, Nothing, "WIP_SERVICE_COST", 17, True, "WIP_CALC", 0, Infragistics.Win.UltraWinGrid.SummaryPosition.UseSummaryPositionColumn, Nothing, -1, False)
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim SummarySettings5 As Infragistics.Win.UltraWinGrid.SummarySettings = New Infragistics.Win.UltraWinGrid.SummarySettings("WIP_SUMMARY", Infragistics.Win.UltraWinGrid.SummaryType.Sum, Nothing, "WIP_TOTAL_COST", 18, True, "WIP_CALC", 0, Infragistics.Win.UltraWinGrid.SummaryPosition.UseSummaryPositionColumn, Nothing, -1, False)
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim SummarySettings6 As Infragistics.Win.UltraWinGrid.SummarySettings = New Infragistics.Win.UltraWinGrid.SummarySettings("WIP_BAL_SUMMARY", Infragistics.Win.UltraWinGrid.SummaryType.Sum, Nothing, "WIP_BAL_SYS_CUR", 29, True, "WIP_CALC", 0, Infragistics.Win.UltraWinGrid.SummaryPosition.UseSummaryPositionColumn, Nothing, -1, False)
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim SummarySettings7 As Infragistics.Win.UltraWinGrid.SummarySettings = New Infragistics.Win.UltraWinGrid.SummarySettings("DIFF_SUMMARY", Infragistics.Win.UltraWinGrid.SummaryType.Sum, Nothing, "DIFFERENCE", 30, True, "WIP_CALC", 0, Infragistics.Win.UltraWinGrid.SummaryPosition.UseSummaryPositionColumn, Nothing, -1, False)
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Shows a diagram for the selected Work Order. This is a light version of the module, for add" & _
                "itional details please contact TORSATRA365.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Reset Grid Layout (display default/common columns)", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance82 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraGridBand2 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("WIP_EVOL", -1)
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("POSTING_DATE")
        Dim UltraGridColumn13 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("WIP_BAL_SYS_CUR")
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraGridBand3 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("WIP_BALANCE_BY_GL", -1)
        Dim UltraGridColumn16 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Account")
        Dim UltraGridColumn17 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DESCRIPTION")
        Dim UltraGridColumn18 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TYPE")
        Dim UltraGridColumn19 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Material")
        Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraGridColumn20 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Labor")
        Dim Appearance62 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraGridColumn21 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Burden")
        Dim Appearance63 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraGridColumn3a As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Service")
        Dim Appearance64 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraGridColumn4a As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Total")
        Dim Appearance65 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraGridColumn5a As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("GLBalance")
        Dim Appearance66 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraGridColumn6a As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Difference")
        Dim Appearance67 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance68 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance69 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance70 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ConditionValueAppearance4 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.GreaterThan, CObj("0"), False, GetType(String)), New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.LessThan, CObj("0"), False, GetType(String)), New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, CObj("0"), False, GetType(String))}, New Infragistics.Win.Appearance() {Appearance68, Appearance69, Appearance70})
        Dim UltraGridColumn7a As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SITE_ID")
        Dim SummarySettings8 As Infragistics.Win.UltraWinGrid.SummarySettings = New Infragistics.Win.UltraWinGrid.SummarySettings("", Infragistics.Win.UltraWinGrid.SummaryType.Sum, Nothing, "Material", 3, True, "WIP_BALANCE_BY_GL", 0, Infragistics.Win.UltraWinGrid.SummaryPosition.UseSummaryPositionColumn, Nothing, -1, False)
        Dim Appearance71 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim SummarySettings9 As Infragistics.Win.UltraWinGrid.SummarySettings = New Infragistics.Win.UltraWinGrid.SummarySettings("", Infragistics.Win.UltraWinGrid.SummaryType.Sum, Nothing, "Labor", 4, True, "WIP_BALANCE_BY_GL", 0, Infragistics.Win.UltraWinGrid.SummaryPosition.UseSummaryPositionColumn, Nothing, -1, False)
        Dim Appearance72 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim SummarySettings10 As Infragistics.Win.UltraWinGrid.SummarySettings = New Infragistics.Win.UltraWinGrid.SummarySettings("", Infragistics.Win.UltraWinGrid.SummaryType.Sum, Nothing, "Burden", 5, True, "WIP_BALANCE_BY_GL", 0, Infragistics.Win.UltraWinGrid.SummaryPosition.UseSummaryPositionColumn, Nothing, -1, False)
        Dim Appearance73 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim SummarySettings11 As Infragistics.Win.UltraWinGrid.SummarySettings = New Infragistics.Win.UltraWinGrid.SummarySettings("", Infragistics.Win.UltraWinGrid.SummaryType.Sum, Nothing, "Service", 6, True, "WIP_BALANCE_BY_GL", 0, Infragistics.Win.UltraWinGrid.SummaryPosition.UseSummaryPositionColumn, Nothing, -1, False)
        Dim Appearance74 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim SummarySettings12 As Infragistics.Win.UltraWinGrid.SummarySettings = New Infragistics.Win.UltraWinGrid.SummarySettings("", Infragistics.Win.UltraWinGrid.SummaryType.Sum, Nothing, "Total", 7, True, "WIP_BALANCE_BY_GL", 0, Infragistics.Win.UltraWinGrid.SummaryPosition.UseSummaryPositionColumn, Nothing, -1, False)
        Dim Appearance75 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim SummarySettings13 As Infragistics.Win.UltraWinGrid.SummarySettings = New Infragistics.Win.UltraWinGrid.SummarySettings("", Infragistics.Win.UltraWinGrid.SummaryType.Sum, Nothing, "GLBalance", 8, True, "WIP_BALANCE_BY_GL", 0, Infragistics.Win.UltraWinGrid.SummaryPosition.UseSummaryPositionColumn, Nothing, -1, False)
        Dim Appearance76 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim SummarySettings14 As Infragistics.Win.UltraWinGrid.SummarySettings = New Infragistics.Win.UltraWinGrid.SummarySettings("", Infragistics.Win.UltraWinGrid.SummaryType.Sum, Nothing, "Difference", 9, True, "WIP_BALANCE_BY_GL", 0, Infragistics.Win.UltraWinGrid.SummaryPosition.UseSummaryPositionColumn, Nothing, -1, False)
        Dim Appearance77 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance78 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance83 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance81 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim DateButton1 As Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton = New Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton
        Dim Appearance80 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("When checked, the Logic Extender will be temporarily disabled", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.DGV_WIP = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.WIP_CALCBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DsWIP = New WelvoVex.DsWIP
        Me.UltraPanel3 = New Infragistics.Win.Misc.UltraPanel
        Me.BtnShowDiagramSelectedWO = New Infragistics.Win.Misc.UltraButton
        Me.ChkShowSplitInfo = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.LBL_ROWS = New System.Windows.Forms.Label
        Me.BtnResetGridLayout = New Infragistics.Win.Misc.UltraButton
        Me.BtnQuickPrintDGV_WIP = New Infragistics.Win.Misc.UltraButton
        Me.BtnChatIt = New Infragistics.Win.Misc.UltraButton
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.ElementHost1 = New System.Windows.Forms.Integration.ElementHost
        Me.UC_Chart1 = New WelvoVex.UC_Chart
        Me.UltraPanel4 = New Infragistics.Win.Misc.UltraPanel
        Me.Btn_Refresh_WIP_Evol = New Infragistics.Win.Misc.UltraButton
        Me.DGV_WIP_EVOLUTION = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.WIP_EVOLBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.DGV_WIP_BALANCE_BY_GL = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.WIP_BALANCE_BY_GLBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.UltraPanel5 = New Infragistics.Win.Misc.UltraPanel
        Me.BtnQuickPrintDGV_INV_BALANCE_BY_GL = New Infragistics.Win.Misc.UltraButton
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.Btn_export_to_excel = New Infragistics.Win.Misc.UltraButton
        Me.Label5 = New System.Windows.Forms.Label
        Me.Btn_Refresh = New Infragistics.Win.Misc.UltraButton
        Me.CMBO_DATABASES = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.LabelTitulo = New System.Windows.Forms.Label
        Me.DT_PICKER = New Infragistics.Win.UltraWinSchedule.UltraCalendarCombo
        Me.Label2 = New System.Windows.Forms.Label
        Me.BGW_CALC_WIP = New System.ComponentModel.BackgroundWorker
        Me.UltraPanel1 = New Infragistics.Win.Misc.UltraPanel
        Me.LalDifference = New System.Windows.Forms.Label
        Me.Lbl_Difference = New System.Windows.Forms.Label
        Me.Lbl_Tot_WIP_balance = New System.Windows.Forms.Label
        Me.LabWIPBalSysCur = New System.Windows.Forms.Label
        Me.Lbl_Tot_WIP = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.LBL_EnhancementReq = New System.Windows.Forms.Label
        Me.UltraPanel2 = New Infragistics.Win.Misc.UltraPanel
        Me.CHK_GET_CO_INFO = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.CHK_TEMP_DISABLE_LOGIC_EXT = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.CHK_OPEN_ORDERS_ONLY = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.Label1 = New System.Windows.Forms.Label
        Me.TB_WO = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.CMBO_POSTING_DATES = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.CHK_RECONCILE_WITH_WIP_BAL = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.Label3 = New System.Windows.Forms.Label
        Me.DsInventory = New WelvoVex.DsInventory
        Me.TAB_CONTROL = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.UltraGridFilterUIProvider1 = New Infragistics.Win.SupportDialogs.FilterUIProvider.UltraGridFilterUIProvider(Me.components)
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer
        Me.LineShape1 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.InboxControlStyler1 = New Infragistics.Win.AppStyling.Runtime.InboxControlStyler(Me.components)
        Me.LBL_VERSION = New System.Windows.Forms.Label
        Me.LblSite = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.UltraPanel6 = New Infragistics.Win.Misc.UltraPanel
        Me.PA_SAVE_LAYOUTS = New Infragistics.Win.Misc.UltraPanel
        Me.Btn_Load_Layout = New Infragistics.Win.Misc.UltraButton
        Me.Btn_Save_Layout = New Infragistics.Win.Misc.UltraButton
        Me.CMBO_SITE = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.DGV_WIP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WIP_CALCBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsWIP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraPanel3.ClientArea.SuspendLayout()
        Me.UltraPanel3.SuspendLayout()
        CType(Me.ChkShowSplitInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        Me.UltraPanel4.ClientArea.SuspendLayout()
        Me.UltraPanel4.SuspendLayout()
        CType(Me.DGV_WIP_EVOLUTION, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WIP_EVOLBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl4.SuspendLayout()
        CType(Me.DGV_WIP_BALANCE_BY_GL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WIP_BALANCE_BY_GLBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraPanel5.ClientArea.SuspendLayout()
        Me.UltraPanel5.SuspendLayout()
        CType(Me.CMBO_DATABASES, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DT_PICKER, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraPanel1.ClientArea.SuspendLayout()
        Me.UltraPanel1.SuspendLayout()
        Me.UltraPanel2.ClientArea.SuspendLayout()
        Me.UltraPanel2.SuspendLayout()
        CType(Me.CHK_GET_CO_INFO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_TEMP_DISABLE_LOGIC_EXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_OPEN_ORDERS_ONLY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_WO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMBO_POSTING_DATES, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_RECONCILE_WITH_WIP_BAL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsInventory, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TAB_CONTROL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TAB_CONTROL.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraPanel6.ClientArea.SuspendLayout()
        Me.UltraPanel6.SuspendLayout()
        Me.PA_SAVE_LAYOUTS.ClientArea.SuspendLayout()
        Me.PA_SAVE_LAYOUTS.SuspendLayout()
        CType(Me.CMBO_SITE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.DGV_WIP)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraPanel3)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(1, 22)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(1360, 492)
        '
        'DGV_WIP
        '
        Me.DGV_WIP.DataSource = Me.WIP_CALCBindingSource
        Me.DGV_WIP.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn44.Width = 106
        UltraGridColumn45.Header.Caption = "Base"
        UltraGridColumn45.MinWidth = 40
        UltraGridColumn45.Width = 108
        UltraGridColumn46.Header.Caption = "Lot"
        UltraGridColumn46.Hidden = True
        UltraGridColumn46.MinWidth = 30
        UltraGridColumn46.Width = 37
        UltraGridColumn47.Header.Caption = "Split"
        UltraGridColumn47.Hidden = True
        UltraGridColumn47.MinWidth = 30
        UltraGridColumn47.Width = 40
        Appearance1.TextHAlignAsString = "Right"
        UltraGridColumn1.CellAppearance = Appearance1
        UltraGridColumn1.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.[True]
        UltraGridColumn1.Format = "C2"
        UltraGridColumn1.Header.Caption = "Trx Material"
        UltraGridColumn1.Hidden = True
        UltraGridColumn1.Width = 60
        Appearance2.TextHAlignAsString = "Right"
        UltraGridColumn25.CellAppearance = Appearance2
        UltraGridColumn25.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.[True]
        UltraGridColumn25.Format = "C2"
        UltraGridColumn25.Header.Caption = "Trx Burden"
        UltraGridColumn25.Hidden = True
        UltraGridColumn25.Width = 60
        Appearance3.TextHAlignAsString = "Right"
        UltraGridColumn26.CellAppearance = Appearance3
        UltraGridColumn26.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.[True]
        UltraGridColumn26.Format = "C2"
        UltraGridColumn26.Header.Caption = "Trx Service"
        UltraGridColumn26.Hidden = True
        UltraGridColumn26.Width = 60
        Appearance4.TextHAlignAsString = "Right"
        UltraGridColumn6.CellAppearance = Appearance4
        UltraGridColumn6.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.[True]
        UltraGridColumn6.Format = "C2"
        UltraGridColumn6.Header.Caption = "Labor"
        UltraGridColumn6.Hidden = True
        UltraGridColumn6.Width = 60
        Appearance5.TextHAlignAsString = "Right"
        UltraGridColumn7.CellAppearance = Appearance5
        UltraGridColumn7.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.[True]
        UltraGridColumn7.Format = "C2"
        UltraGridColumn7.Header.Caption = "Burden"
        UltraGridColumn7.Hidden = True
        UltraGridColumn7.Width = 60
        Appearance6.TextHAlignAsString = "Right"
        UltraGridColumn27.CellAppearance = Appearance6
        UltraGridColumn27.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.[True]
        UltraGridColumn27.Format = "C2"
        UltraGridColumn27.Header.Caption = "Service"
        UltraGridColumn27.Hidden = True
        UltraGridColumn27.Width = 60
        Appearance7.TextHAlignAsString = "Right"
        UltraGridColumn28.CellAppearance = Appearance7
        UltraGridColumn28.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.[True]
        UltraGridColumn28.Format = "C2"
        UltraGridColumn28.Header.Caption = "Burden"
        UltraGridColumn28.Hidden = True
        UltraGridColumn28.Width = 60
        Appearance8.TextHAlignAsString = "Right"
        UltraGridColumn29.CellAppearance = Appearance8
        UltraGridColumn29.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.[True]
        UltraGridColumn29.Format = "C2"
        UltraGridColumn29.Header.Caption = "Freight"
        UltraGridColumn29.Hidden = True
        UltraGridColumn29.Width = 60
        Appearance9.TextHAlignAsString = "Right"
        UltraGridColumn10.CellAppearance = Appearance9
        UltraGridColumn10.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.[True]
        UltraGridColumn10.Format = "C2"
        UltraGridColumn10.Header.Caption = "Material"
        UltraGridColumn10.Hidden = True
        UltraGridColumn10.Width = 60
        Appearance10.TextHAlignAsString = "Right"
        UltraGridColumn11.CellAppearance = Appearance10
        UltraGridColumn11.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.[True]
        UltraGridColumn11.Format = "C2"
        UltraGridColumn11.Header.Caption = "Service"
        UltraGridColumn11.Hidden = True
        UltraGridColumn11.Width = 60
        Appearance11.TextHAlignAsString = "Right"
        UltraGridColumn3.CellAppearance = Appearance11
        UltraGridColumn3.Format = "C2"
        UltraGridColumn3.Header.Caption = "WIP Material"
        UltraGridColumn3.MaxWidth = 130
        UltraGridColumn3.MinWidth = 90
        UltraGridColumn3.Width = 106
        Appearance12.TextHAlignAsString = "Right"
        UltraGridColumn4.CellAppearance = Appearance12
        UltraGridColumn4.Format = "C2"
        UltraGridColumn4.Header.Caption = "WIP Labor"
        UltraGridColumn4.MaxWidth = 130
        UltraGridColumn4.MinWidth = 90
        UltraGridColumn4.Width = 106
        Appearance13.TextHAlignAsString = "Right"
        UltraGridColumn8.CellAppearance = Appearance13
        UltraGridColumn8.Format = "C2"
        UltraGridColumn8.Header.Caption = "WIP Burden"
        UltraGridColumn8.MaxWidth = 130
        UltraGridColumn8.MinWidth = 90
        UltraGridColumn8.Width = 106
        Appearance14.TextHAlignAsString = "Right"
        UltraGridColumn5.CellAppearance = Appearance14
        UltraGridColumn5.Format = "C2"
        UltraGridColumn5.Header.Caption = "WIP Service"
        UltraGridColumn5.MaxWidth = 130
        UltraGridColumn5.MinWidth = 90
        UltraGridColumn5.Width = 106
        Appearance15.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Appearance15.Cursor = System.Windows.Forms.Cursors.Hand
        Appearance15.FontData.UnderlineAsString = "True"
        Appearance15.ForeColor = System.Drawing.Color.Blue
        Appearance15.TextHAlignAsString = "Right"
        UltraGridColumn2.CellAppearance = Appearance15
        UltraGridColumn2.Format = "C2"
        UltraGridColumn2.Header.Caption = "WIP total"
        UltraGridColumn2.MaxWidth = 130
        UltraGridColumn2.MinWidth = 90
        UltraGridColumn2.Width = 108
        Appearance16.TextHAlignAsString = "Right"
        UltraGridColumn9.CellAppearance = Appearance16
        UltraGridColumn9.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.[True]
        UltraGridColumn9.Format = "C2"
        UltraGridColumn9.Header.Caption = "Trx Labor"
        UltraGridColumn9.Hidden = True
        Appearance17.TextHAlignAsString = "Center"
        UltraGridColumn22.CellAppearance = Appearance17
        UltraGridColumn22.Header.Caption = "Status(current)"
        UltraGridColumn22.Hidden = True
        UltraGridColumn22.MinWidth = 35
        Appearance18.BackColor = System.Drawing.Color.Lime
        Appearance18.ForeColor = System.Drawing.Color.Black
        Appearance19.BackColor = System.Drawing.Color.Yellow
        Appearance19.ForeColor = System.Drawing.Color.Black
        Appearance20.BackColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(189, Byte), Integer), CType(CType(72, Byte), Integer))
        Appearance20.ForeColor = System.Drawing.Color.Black
        Appearance21.BackColor = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(172, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance21.ForeColor = System.Drawing.Color.Black
        Appearance84.BackColor = System.Drawing.Color.Red
        Appearance84.ForeColor = System.Drawing.Color.Black
        UltraGridColumn22.ValueBasedAppearance = ConditionValueAppearance2
        UltraGridColumn22.Width = 60
        UltraGridColumn23.Header.Caption = "Part"
        UltraGridColumn23.MinWidth = 75
        UltraGridColumn23.Width = 133
        Appearance22.TextHAlignAsString = "Right"
        UltraGridColumn50.CellAppearance = Appearance22
        UltraGridColumn50.Format = "N2"
        UltraGridColumn50.Header.Caption = "WO Desired Qty"
        UltraGridColumn50.MinWidth = 70
        UltraGridColumn50.Width = 70
        Appearance23.TextHAlignAsString = "Right"
        UltraGridColumn51.CellAppearance = Appearance23
        UltraGridColumn51.Format = "N2"
        UltraGridColumn51.Header.Caption = "WO Received Qty"
        UltraGridColumn51.MinWidth = 70
        UltraGridColumn51.Width = 70
        UltraGridColumn24.Header.Caption = "Part Desc"
        UltraGridColumn24.MinWidth = 80
        UltraGridColumn24.Width = 200
        UltraGridColumn32.Header.Caption = "Prod Code"
        UltraGridColumn32.MinWidth = 60
        UltraGridColumn32.Width = 60
        UltraGridColumn33.Header.Caption = "Cmdity"
        UltraGridColumn33.MinWidth = 60
        UltraGridColumn33.Width = 60
        UltraGridColumn34.Header.Caption = "Close Date"
        UltraGridColumn34.Hidden = True
        UltraGridColumn34.MinWidth = 50
        UltraGridColumn34.Width = 50
        UltraGridColumn35.Header.Caption = "Create Date"
        UltraGridColumn35.Hidden = True
        UltraGridColumn35.MinWidth = 50
        UltraGridColumn35.Width = 50
        Appearance24.TextHAlignAsString = "Right"
        UltraGridColumn14.CellAppearance = Appearance24
        UltraGridColumn14.Format = "C2"
        UltraGridColumn14.Header.Caption = "WIP Balance"
        UltraGridColumn14.MinWidth = 90
        UltraGridColumn14.Width = 100
        Appearance25.TextHAlignAsString = "Right"
        UltraGridColumn15.CellAppearance = Appearance25
        UltraGridColumn15.Format = "C2"
        UltraGridColumn15.Header.Caption = "Difference"
        UltraGridColumn15.MinWidth = 90
        Appearance26.BackColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(189, Byte), Integer), CType(CType(72, Byte), Integer))
        Appearance26.ForeColor = System.Drawing.Color.Black
        UltraGridColumn15.ValueBasedAppearance = ConditionValueAppearance3
        UltraGridColumn15.Width = 100
        UltraGridColumn36.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.[True]
        UltraGridColumn36.Hidden = True
        Appearance27.TextHAlignAsString = "Right"
        UltraGridColumn37.CellAppearance = Appearance27
        UltraGridColumn37.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.[True]
        UltraGridColumn37.Format = "C2"
        UltraGridColumn37.Header.Caption = "Split Trans Material"
        UltraGridColumn37.MinWidth = 30
        UltraGridColumn37.Width = 30
        Appearance28.TextHAlignAsString = "Right"
        UltraGridColumn38.CellAppearance = Appearance28
        UltraGridColumn38.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.[True]
        UltraGridColumn38.Format = "C2"
        UltraGridColumn38.Header.Caption = "Split Trans Labor"
        UltraGridColumn38.MinWidth = 30
        UltraGridColumn38.Width = 30
        Appearance29.TextHAlignAsString = "Right"
        UltraGridColumn39.CellAppearance = Appearance29
        UltraGridColumn39.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.[True]
        UltraGridColumn39.Format = "C2"
        UltraGridColumn39.Header.Caption = "Split Trans Burden"
        UltraGridColumn39.MinWidth = 30
        UltraGridColumn39.Width = 30
        Appearance30.TextHAlignAsString = "Right"
        UltraGridColumn40.CellAppearance = Appearance30
        UltraGridColumn40.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.[True]
        UltraGridColumn40.Format = "C2"
        UltraGridColumn40.Header.Caption = "Split Trans Service"
        UltraGridColumn40.MinWidth = 30
        UltraGridColumn40.Width = 30
        UltraGridColumn30.Header.Caption = "WO Want Date"
        UltraGridColumn30.Hidden = True
        UltraGridColumn30.Width = 50
        UltraGridColumn52.MinWidth = 40
        UltraGridColumn52.Width = 40
        UltraGridColumn53.MinWidth = 40
        UltraGridColumn53.Width = 40
        UltraGridColumn54.MinWidth = 40
        UltraGridColumn54.Width = 40
        UltraGridColumn55.MinWidth = 40
        UltraGridColumn55.Width = 40
        UltraGridColumn56.MinWidth = 40
        UltraGridColumn56.Width = 40
        UltraGridColumn57.MinWidth = 40
        UltraGridColumn57.Width = 40
        UltraGridColumn58.Format = "d"
        UltraGridColumn58.MinWidth = 40
        UltraGridColumn58.Width = 40
        UltraGridColumn59.MinWidth = 40
        UltraGridColumn59.Width = 40
        UltraGridColumn60.MinWidth = 40
        UltraGridColumn60.Width = 40
        UltraGridColumn61.MinWidth = 40
        UltraGridColumn61.Width = 40
        UltraGridColumn62.MinWidth = 40
        UltraGridColumn62.Width = 40
        UltraGridColumn63.MinWidth = 40
        UltraGridColumn63.Width = 77
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn44, UltraGridColumn45, UltraGridColumn46, UltraGridColumn47, UltraGridColumn1, UltraGridColumn25, UltraGridColumn26, UltraGridColumn6, UltraGridColumn7, UltraGridColumn27, UltraGridColumn28, UltraGridColumn29, UltraGridColumn10, UltraGridColumn11, UltraGridColumn3, UltraGridColumn4, UltraGridColumn8, UltraGridColumn5, UltraGridColumn2, UltraGridColumn9, UltraGridColumn22, UltraGridColumn23, UltraGridColumn50, UltraGridColumn51, UltraGridColumn24, UltraGridColumn32, UltraGridColumn33, UltraGridColumn34, UltraGridColumn35, UltraGridColumn14, UltraGridColumn15, UltraGridColumn36, UltraGridColumn37, UltraGridColumn38, UltraGridColumn39, UltraGridColumn40, UltraGridColumn30, UltraGridColumn52, UltraGridColumn53, UltraGridColumn54, UltraGridColumn55, UltraGridColumn56, UltraGridColumn57, UltraGridColumn58, UltraGridColumn59, UltraGridColumn60, UltraGridColumn61, UltraGridColumn62, UltraGridColumn63})
        Appearance31.BackColor = System.Drawing.Color.LightSkyBlue
        UltraGridGroup1.Header.Appearance = Appearance31
        UltraGridGroup1.Key = "Work Order Info"
        UltraGridGroup1.RowLayoutGroupInfo.LabelSpan = 1
        Appearance32.BackColor = System.Drawing.Color.Violet
        UltraGridGroup2.Header.Appearance = Appearance32
        UltraGridGroup2.Header.VisiblePosition = 2
        UltraGridGroup2.Key = "WIP"
        UltraGridGroup2.RowLayoutGroupInfo.LabelSpan = 1
        Appearance33.BackColor = System.Drawing.Color.Yellow
        UltraGridGroup3.Header.Appearance = Appearance33
        UltraGridGroup3.Header.VisiblePosition = 3
        UltraGridGroup3.Hidden = True
        UltraGridGroup3.Key = "Trans Info"
        UltraGridGroup3.RowLayoutGroupInfo.LabelSpan = 1
        Appearance34.BackColor = System.Drawing.Color.Gold
        UltraGridGroup4.Header.Appearance = Appearance34
        UltraGridGroup4.Header.Caption = "Labor Tickets Info"
        UltraGridGroup4.Header.VisiblePosition = 4
        UltraGridGroup4.Hidden = True
        UltraGridGroup4.Key = "NewGroup3"
        UltraGridGroup4.RowLayoutGroupInfo.LabelSpan = 1
        Appearance35.BackColor = System.Drawing.Color.SpringGreen
        UltraGridGroup5.Header.Appearance = Appearance35
        UltraGridGroup5.Header.VisiblePosition = 5
        UltraGridGroup5.Hidden = True
        UltraGridGroup5.Key = "Outside Services Info"
        UltraGridGroup5.RowLayoutGroupInfo.LabelSpan = 1
        Appearance36.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        UltraGridGroup6.Header.Appearance = Appearance36
        UltraGridGroup6.Header.VisiblePosition = 6
        UltraGridGroup6.Hidden = True
        UltraGridGroup6.Key = "Invoices Info"
        UltraGridGroup6.RowLayoutGroupInfo.LabelSpan = 1
        UltraGridGroup7.Header.Caption = "WIP Reconciliation"
        UltraGridGroup7.Header.VisiblePosition = 7
        UltraGridGroup7.Hidden = True
        UltraGridGroup7.Key = "WIP Balances"
        UltraGridGroup7.RowLayoutGroupInfo.LabelSpan = 1
        UltraGridGroup8.Header.VisiblePosition = 8
        UltraGridGroup8.Hidden = True
        UltraGridGroup8.Key = "Split Trans Info"
        UltraGridGroup8.RowLayoutGroupInfo.LabelSpan = 1
        UltraGridGroup9.Header.VisiblePosition = 1
        UltraGridGroup9.Hidden = True
        UltraGridGroup9.Key = "Cust Order Info"
        UltraGridBand1.Groups.AddRange(New Infragistics.Win.UltraWinGrid.UltraGridGroup() {UltraGridGroup1, UltraGridGroup2, UltraGridGroup3, UltraGridGroup4, UltraGridGroup5, UltraGridGroup6, UltraGridGroup7, UltraGridGroup8, UltraGridGroup9})
        Appearance37.FontData.BoldAsString = "True"
        Appearance37.TextHAlignAsString = "Right"
        SummarySettings1.Appearance = Appearance37
        SummarySettings1.DisplayFormat = "${0:#,##0.#0}"
        SummarySettings1.ShowCalculatingText = Infragistics.Win.DefaultableBoolean.[False]
        SummarySettings1.SummaryDisplayArea = CType(((Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.BottomFixed Or Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.InGroupByRows) _
            Or Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.GroupByRowsFooter), Infragistics.Win.UltraWinGrid.SummaryDisplayAreas)
        Appearance38.FontData.BoldAsString = "True"
        Appearance38.TextHAlignAsString = "Right"
        SummarySettings2.Appearance = Appearance38
        SummarySettings2.DisplayFormat = "${0:#,##0.#0}"
        SummarySettings2.ShowCalculatingText = Infragistics.Win.DefaultableBoolean.[False]
        SummarySettings2.SummaryDisplayArea = CType(((Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.BottomFixed Or Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.InGroupByRows) _
            Or Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.GroupByRowsFooter), Infragistics.Win.UltraWinGrid.SummaryDisplayAreas)
        Appearance39.FontData.BoldAsString = "True"
        Appearance39.TextHAlignAsString = "Right"
        SummarySettings3.Appearance = Appearance39
        SummarySettings3.DisplayFormat = "${0:#,##0.#0}"
        SummarySettings3.ShowCalculatingText = Infragistics.Win.DefaultableBoolean.[False]
        SummarySettings3.SummaryDisplayArea = CType(((Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.BottomFixed Or Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.InGroupByRows) _
            Or Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.GroupByRowsFooter), Infragistics.Win.UltraWinGrid.SummaryDisplayAreas)
        Appearance40.FontData.BoldAsString = "True"
        Appearance40.TextHAlignAsString = "Right"
        SummarySettings4.Appearance = Appearance40
        SummarySettings4.DisplayFormat = "${0:#,##0.#0}"
        SummarySettings4.ShowCalculatingText = Infragistics.Win.DefaultableBoolean.[False]
        SummarySettings4.SummaryDisplayArea = CType(((Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.BottomFixed Or Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.InGroupByRows) _
            Or Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.GroupByRowsFooter), Infragistics.Win.UltraWinGrid.SummaryDisplayAreas)
        Appearance41.FontData.BoldAsString = "True"
        Appearance41.TextHAlignAsString = "Right"
        SummarySettings5.Appearance = Appearance41
        SummarySettings5.DisplayFormat = "${0:#,##0.#0}"
        SummarySettings5.ShowCalculatingText = Infragistics.Win.DefaultableBoolean.[False]
        SummarySettings5.SummaryDisplayArea = CType(((Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.BottomFixed Or Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.InGroupByRows) _
            Or Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.GroupByRowsFooter), Infragistics.Win.UltraWinGrid.SummaryDisplayAreas)
        Appearance42.FontData.BoldAsString = "True"
        Appearance42.TextHAlignAsString = "Right"
        SummarySettings6.Appearance = Appearance42
        SummarySettings6.DisplayFormat = "${0:#,##0.#0}"
        SummarySettings6.ShowCalculatingText = Infragistics.Win.DefaultableBoolean.[False]
        SummarySettings6.SummaryDisplayArea = CType(((Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.BottomFixed Or Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.InGroupByRows) _
            Or Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.GroupByRowsFooter), Infragistics.Win.UltraWinGrid.SummaryDisplayAreas)
        Appearance43.FontData.BoldAsString = "True"
        Appearance43.TextHAlignAsString = "Right"
        SummarySettings7.Appearance = Appearance43
        SummarySettings7.DisplayFormat = "${0:#,##0.#0}"
        SummarySettings7.ShowCalculatingText = Infragistics.Win.DefaultableBoolean.[False]
        SummarySettings7.SummaryDisplayArea = CType(((Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.BottomFixed Or Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.InGroupByRows) _
            Or Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.GroupByRowsFooter), Infragistics.Win.UltraWinGrid.SummaryDisplayAreas)
        UltraGridBand1.Summaries.AddRange(New Infragistics.Win.UltraWinGrid.SummarySettings() {SummarySettings1, SummarySettings2, SummarySettings3, SummarySettings4, SummarySettings5, SummarySettings6, SummarySettings7})
        UltraGridBand1.SummaryFooterCaption = "Grand Summaries"
        Me.DGV_WIP.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.DGV_WIP.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_WIP.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.DGV_WIP.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_WIP.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_WIP.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_WIP.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DGV_WIP.DisplayLayout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
        Me.DGV_WIP.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_WIP.DisplayLayout.Override.SummaryDisplayArea = CType(((Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.BottomFixed Or Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.InGroupByRows) _
            Or Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.RootRowsFootersOnly), Infragistics.Win.UltraWinGrid.SummaryDisplayAreas)
        Me.DGV_WIP.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DGV_WIP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_WIP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_WIP.Location = New System.Drawing.Point(0, 32)
        Me.DGV_WIP.Name = "DGV_WIP"
        Me.DGV_WIP.Size = New System.Drawing.Size(1360, 460)
        Me.DGV_WIP.TabIndex = 2
        Me.DGV_WIP.Text = "WIP"
        '
        'WIP_CALCBindingSource
        '
        Me.WIP_CALCBindingSource.DataMember = "WIP_CALC"
        Me.WIP_CALCBindingSource.DataSource = Me.DsWIP
        '
        'DsWIP
        '
        Me.DsWIP.DataSetName = "DsWIP"
        Me.DsWIP.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'UltraPanel3
        '
        '
        'UltraPanel3.ClientArea
        '
        Me.UltraPanel3.ClientArea.Controls.Add(Me.BtnShowDiagramSelectedWO)
        Me.UltraPanel3.ClientArea.Controls.Add(Me.ChkShowSplitInfo)
        Me.UltraPanel3.ClientArea.Controls.Add(Me.LBL_ROWS)
        Me.UltraPanel3.ClientArea.Controls.Add(Me.BtnResetGridLayout)
        Me.UltraPanel3.ClientArea.Controls.Add(Me.BtnQuickPrintDGV_WIP)
        Me.UltraPanel3.ClientArea.Controls.Add(Me.BtnChatIt)
        Me.UltraPanel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.UltraPanel3.Location = New System.Drawing.Point(0, 0)
        Me.UltraPanel3.Name = "UltraPanel3"
        Me.UltraPanel3.Size = New System.Drawing.Size(1360, 32)
        Me.UltraPanel3.TabIndex = 132
        '
        'BtnShowDiagramSelectedWO
        '
        Me.BtnShowDiagramSelectedWO.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance46.Image = Global.WelvoVex.My.Resources.Resources.Tree_Icon11
        Me.BtnShowDiagramSelectedWO.Appearance = Appearance46
        Me.BtnShowDiagramSelectedWO.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnShowDiagramSelectedWO.Location = New System.Drawing.Point(1008, 4)
        Me.BtnShowDiagramSelectedWO.Name = "BtnShowDiagramSelectedWO"
        Me.BtnShowDiagramSelectedWO.Size = New System.Drawing.Size(120, 24)
        Me.BtnShowDiagramSelectedWO.TabIndex = 133
        Me.BtnShowDiagramSelectedWO.Text = "WO Diagram "
        UltraToolTipInfo2.ToolTipText = "Shows a diagram for the selected Work Order. This is a light version of the modul" & _
            "e, for additional details please contact TORSATRA365."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.BtnShowDiagramSelectedWO, UltraToolTipInfo2)
        '
        'ChkShowSplitInfo
        '
        Me.ChkShowSplitInfo.BackColor = System.Drawing.Color.Transparent
        Me.ChkShowSplitInfo.BackColorInternal = System.Drawing.Color.Transparent
        Me.ChkShowSplitInfo.Checked = Global.WelvoVex.My.MySettings.Default.oWipShowSplitInfo
        Me.ChkShowSplitInfo.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Global.WelvoVex.My.MySettings.Default, "oWipShowSplitInfo", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.ChkShowSplitInfo.Location = New System.Drawing.Point(499, 6)
        Me.ChkShowSplitInfo.Name = "ChkShowSplitInfo"
        Me.ChkShowSplitInfo.Size = New System.Drawing.Size(166, 20)
        Me.ChkShowSplitInfo.TabIndex = 132
        Me.ChkShowSplitInfo.Text = "Show Split Transfer info"
        '
        'LBL_ROWS
        '
        Me.LBL_ROWS.AutoSize = True
        Me.LBL_ROWS.BackColor = System.Drawing.Color.Transparent
        Me.LBL_ROWS.Location = New System.Drawing.Point(12, 10)
        Me.LBL_ROWS.Name = "LBL_ROWS"
        Me.LBL_ROWS.Size = New System.Drawing.Size(34, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LBL_ROWS, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LBL_ROWS.TabIndex = 101
        Me.LBL_ROWS.Text = "Rows"
        '
        'BtnResetGridLayout
        '
        Me.BtnResetGridLayout.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance47.Image = Global.WelvoVex.My.Resources.Resources.Layouts
        Me.BtnResetGridLayout.Appearance = Appearance47
        Me.BtnResetGridLayout.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnResetGridLayout.Location = New System.Drawing.Point(1326, 4)
        Me.BtnResetGridLayout.Name = "BtnResetGridLayout"
        Me.BtnResetGridLayout.Size = New System.Drawing.Size(24, 24)
        Me.BtnResetGridLayout.TabIndex = 131
        UltraToolTipInfo1.ToolTipText = "Reset Grid Layout (display default/common columns)"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.BtnResetGridLayout, UltraToolTipInfo1)
        '
        'BtnQuickPrintDGV_WIP
        '
        Me.BtnQuickPrintDGV_WIP.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance48.Image = Global.WelvoVex.My.Resources.Resources.Printer
        Me.BtnQuickPrintDGV_WIP.Appearance = Appearance48
        Me.BtnQuickPrintDGV_WIP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnQuickPrintDGV_WIP.Location = New System.Drawing.Point(1230, 4)
        Me.BtnQuickPrintDGV_WIP.Name = "BtnQuickPrintDGV_WIP"
        Me.BtnQuickPrintDGV_WIP.Size = New System.Drawing.Size(90, 24)
        Me.BtnQuickPrintDGV_WIP.TabIndex = 107
        Me.BtnQuickPrintDGV_WIP.Text = "Quick Print"
        '
        'BtnChatIt
        '
        Me.BtnChatIt.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance49.Image = Global.WelvoVex.My.Resources.Resources.ChartIt
        Me.BtnChatIt.Appearance = Appearance49
        Me.BtnChatIt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnChatIt.Location = New System.Drawing.Point(1134, 4)
        Me.BtnChatIt.Name = "BtnChatIt"
        Me.BtnChatIt.Size = New System.Drawing.Size(90, 24)
        Me.BtnChatIt.TabIndex = 106
        Me.BtnChatIt.Text = "Chart it!"
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.ElementHost1)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraPanel4)
        Me.UltraTabPageControl2.Controls.Add(Me.DGV_WIP_EVOLUTION)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(1360, 492)
        '
        'ElementHost1
        '
        Me.ElementHost1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ElementHost1.Location = New System.Drawing.Point(0, 32)
        Me.ElementHost1.Name = "ElementHost1"
        Me.ElementHost1.Size = New System.Drawing.Size(1360, 460)
        Me.InboxControlStyler1.SetStyleSettings(Me.ElementHost1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.ElementHost1.TabIndex = 99
        Me.ElementHost1.Text = "ElementHost1"
        Me.ElementHost1.Child = Me.UC_Chart1
        '
        'UltraPanel4
        '
        '
        'UltraPanel4.ClientArea
        '
        Me.UltraPanel4.ClientArea.Controls.Add(Me.Btn_Refresh_WIP_Evol)
        Me.UltraPanel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.UltraPanel4.Location = New System.Drawing.Point(0, 0)
        Me.UltraPanel4.Name = "UltraPanel4"
        Me.UltraPanel4.Size = New System.Drawing.Size(1360, 32)
        Me.UltraPanel4.TabIndex = 100
        '
        'Btn_Refresh_WIP_Evol
        '
        Me.Btn_Refresh_WIP_Evol.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance44.Image = Global.WelvoVex.My.Resources.Resources.Refresh
        Me.Btn_Refresh_WIP_Evol.Appearance = Appearance44
        Me.Btn_Refresh_WIP_Evol.Location = New System.Drawing.Point(1259, 4)
        Me.Btn_Refresh_WIP_Evol.Name = "Btn_Refresh_WIP_Evol"
        Me.Btn_Refresh_WIP_Evol.Size = New System.Drawing.Size(90, 24)
        Me.Btn_Refresh_WIP_Evol.TabIndex = 97
        Me.Btn_Refresh_WIP_Evol.Text = "Refresh"
        '
        'DGV_WIP_EVOLUTION
        '
        Me.DGV_WIP_EVOLUTION.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DGV_WIP_EVOLUTION.DataSource = Me.WIP_EVOLBindingSource
        Appearance82.BackColor = System.Drawing.SystemColors.Window
        Appearance82.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DGV_WIP_EVOLUTION.DisplayLayout.Appearance = Appearance82
        Me.DGV_WIP_EVOLUTION.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn12.Header.VisiblePosition = 0
        UltraGridColumn12.Width = 109
        UltraGridColumn13.Header.VisiblePosition = 1
        UltraGridColumn13.Width = 127
        UltraGridBand2.Columns.AddRange(New Object() {UltraGridColumn12, UltraGridColumn13})
        Me.DGV_WIP_EVOLUTION.DisplayLayout.BandsSerializer.Add(UltraGridBand2)
        Me.DGV_WIP_EVOLUTION.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DGV_WIP_EVOLUTION.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance50.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance50.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance50.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance50.BorderColor = System.Drawing.SystemColors.Window
        Me.DGV_WIP_EVOLUTION.DisplayLayout.GroupByBox.Appearance = Appearance50
        Appearance51.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DGV_WIP_EVOLUTION.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance51
        Me.DGV_WIP_EVOLUTION.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance52.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance52.BackColor2 = System.Drawing.SystemColors.Control
        Appearance52.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance52.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DGV_WIP_EVOLUTION.DisplayLayout.GroupByBox.PromptAppearance = Appearance52
        Me.DGV_WIP_EVOLUTION.DisplayLayout.MaxColScrollRegions = 1
        Me.DGV_WIP_EVOLUTION.DisplayLayout.MaxRowScrollRegions = 1
        Appearance53.BackColor = System.Drawing.SystemColors.Window
        Appearance53.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DGV_WIP_EVOLUTION.DisplayLayout.Override.ActiveCellAppearance = Appearance53
        Appearance54.BackColor = System.Drawing.SystemColors.Highlight
        Appearance54.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DGV_WIP_EVOLUTION.DisplayLayout.Override.ActiveRowAppearance = Appearance54
        Me.DGV_WIP_EVOLUTION.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.DGV_WIP_EVOLUTION.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_WIP_EVOLUTION.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_WIP_EVOLUTION.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_WIP_EVOLUTION.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DGV_WIP_EVOLUTION.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance55.BackColor = System.Drawing.SystemColors.Window
        Me.DGV_WIP_EVOLUTION.DisplayLayout.Override.CardAreaAppearance = Appearance55
        Appearance56.BorderColor = System.Drawing.Color.Silver
        Appearance56.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DGV_WIP_EVOLUTION.DisplayLayout.Override.CellAppearance = Appearance56
        Me.DGV_WIP_EVOLUTION.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.DGV_WIP_EVOLUTION.DisplayLayout.Override.CellPadding = 0
        Appearance57.BackColor = System.Drawing.SystemColors.Control
        Appearance57.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance57.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance57.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance57.BorderColor = System.Drawing.SystemColors.Window
        Me.DGV_WIP_EVOLUTION.DisplayLayout.Override.GroupByRowAppearance = Appearance57
        Appearance58.TextHAlignAsString = "Left"
        Me.DGV_WIP_EVOLUTION.DisplayLayout.Override.HeaderAppearance = Appearance58
        Me.DGV_WIP_EVOLUTION.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DGV_WIP_EVOLUTION.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance59.BackColor = System.Drawing.SystemColors.Window
        Appearance59.BorderColor = System.Drawing.Color.Silver
        Me.DGV_WIP_EVOLUTION.DisplayLayout.Override.RowAppearance = Appearance59
        Me.DGV_WIP_EVOLUTION.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance60.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DGV_WIP_EVOLUTION.DisplayLayout.Override.TemplateAddRowAppearance = Appearance60
        Me.DGV_WIP_EVOLUTION.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DGV_WIP_EVOLUTION.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DGV_WIP_EVOLUTION.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_WIP_EVOLUTION.Location = New System.Drawing.Point(79, 151)
        Me.DGV_WIP_EVOLUTION.Name = "DGV_WIP_EVOLUTION"
        Me.DGV_WIP_EVOLUTION.Size = New System.Drawing.Size(238, 192)
        Me.DGV_WIP_EVOLUTION.TabIndex = 98
        Me.DGV_WIP_EVOLUTION.Text = "WIP Evolution"
        '
        'WIP_EVOLBindingSource
        '
        Me.WIP_EVOLBindingSource.DataMember = "WIP_EVOL"
        Me.WIP_EVOLBindingSource.DataSource = Me.DsWIP
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.DGV_WIP_BALANCE_BY_GL)
        Me.UltraTabPageControl4.Controls.Add(Me.UltraPanel5)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl4.Margin = New System.Windows.Forms.Padding(2)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(1360, 492)
        '
        'DGV_WIP_BALANCE_BY_GL
        '
        Me.DGV_WIP_BALANCE_BY_GL.DataSource = Me.WIP_BALANCE_BY_GLBindingSource
        UltraGridColumn16.Header.VisiblePosition = 0
        UltraGridColumn16.MinWidth = 80
        UltraGridColumn16.Width = 147
        UltraGridColumn17.Header.Caption = "Description"
        UltraGridColumn17.Header.VisiblePosition = 1
        UltraGridColumn17.MinWidth = 80
        UltraGridColumn17.Width = 268
        UltraGridColumn18.Header.Caption = "Type"
        UltraGridColumn18.Header.VisiblePosition = 2
        UltraGridColumn18.MinWidth = 80
        UltraGridColumn18.Width = 90
        Appearance61.TextHAlignAsString = "Right"
        UltraGridColumn19.CellAppearance = Appearance61
        UltraGridColumn19.Format = "C2"
        UltraGridColumn19.Header.VisiblePosition = 3
        UltraGridColumn19.MinWidth = 80
        UltraGridColumn19.Width = 106
        Appearance62.TextHAlignAsString = "Right"
        UltraGridColumn20.CellAppearance = Appearance62
        UltraGridColumn20.Format = "C2"
        UltraGridColumn20.Header.VisiblePosition = 4
        UltraGridColumn20.MinWidth = 80
        UltraGridColumn20.Width = 106
        Appearance63.TextHAlignAsString = "Right"
        UltraGridColumn21.CellAppearance = Appearance63
        UltraGridColumn21.Format = "C2"
        UltraGridColumn21.Header.VisiblePosition = 5
        UltraGridColumn21.MinWidth = 80
        UltraGridColumn21.Width = 106
        Appearance64.TextHAlignAsString = "Right"
        UltraGridColumn3a.CellAppearance = Appearance64
        UltraGridColumn3a.Format = "C2"
        UltraGridColumn3a.Header.VisiblePosition = 6
        UltraGridColumn3a.MinWidth = 80
        UltraGridColumn3a.Width = 106
        Appearance65.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Appearance65.Cursor = System.Windows.Forms.Cursors.Hand
        Appearance65.FontData.UnderlineAsString = "True"
        Appearance65.ForeColor = System.Drawing.Color.Blue
        Appearance65.TextHAlignAsString = "Right"
        UltraGridColumn4a.CellAppearance = Appearance65
        UltraGridColumn4a.Format = "C2"
        UltraGridColumn4a.Header.VisiblePosition = 7
        UltraGridColumn4a.MinWidth = 80
        UltraGridColumn4a.Width = 106
        Appearance66.BackColor = System.Drawing.Color.Lavender
        Appearance66.TextHAlignAsString = "Right"
        UltraGridColumn5a.CellAppearance = Appearance66
        UltraGridColumn5a.Format = "C2"
        UltraGridColumn5a.Header.VisiblePosition = 8
        Appearance67.TextHAlignAsString = "Right"
        UltraGridColumn6a.CellAppearance = Appearance67
        UltraGridColumn6a.Format = "C2"
        UltraGridColumn6a.Header.VisiblePosition = 9
        Appearance68.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance68.ForeColor = System.Drawing.Color.Black
        Appearance69.BackColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(101, Byte), Integer))
        Appearance69.ForeColor = System.Drawing.Color.Black
        Appearance70.BackColor = System.Drawing.Color.FromArgb(CType(CType(231, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(101, Byte), Integer))
        Appearance70.ForeColor = System.Drawing.Color.Black
        UltraGridColumn6a.ValueBasedAppearance = ConditionValueAppearance4
        UltraGridColumn7a.Header.VisiblePosition = 10
        UltraGridBand3.Columns.AddRange(New Object() {UltraGridColumn16, UltraGridColumn17, UltraGridColumn18, UltraGridColumn19, UltraGridColumn20, UltraGridColumn21, UltraGridColumn3a, UltraGridColumn4a, UltraGridColumn5a, UltraGridColumn6a, UltraGridColumn7a})
        Appearance71.FontData.BoldAsString = "True"
        Appearance71.TextHAlignAsString = "Right"
        SummarySettings8.Appearance = Appearance71
        SummarySettings8.DisplayFormat = "${0:#,##0.#0}"
        SummarySettings8.SummaryDisplayArea = CType((Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.BottomFixed Or Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.InGroupByRows), Infragistics.Win.UltraWinGrid.SummaryDisplayAreas)
        Appearance72.FontData.BoldAsString = "True"
        Appearance72.TextHAlignAsString = "Right"
        SummarySettings9.Appearance = Appearance72
        SummarySettings9.DisplayFormat = "${0:#,##0.#0}"
        SummarySettings9.SummaryDisplayArea = CType((Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.BottomFixed Or Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.InGroupByRows), Infragistics.Win.UltraWinGrid.SummaryDisplayAreas)
        Appearance73.FontData.BoldAsString = "True"
        Appearance73.TextHAlignAsString = "Right"
        SummarySettings10.Appearance = Appearance73
        SummarySettings10.DisplayFormat = "${0:#,##0.#0}"
        SummarySettings10.SummaryDisplayArea = CType((Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.BottomFixed Or Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.InGroupByRows), Infragistics.Win.UltraWinGrid.SummaryDisplayAreas)
        Appearance74.FontData.BoldAsString = "True"
        Appearance74.TextHAlignAsString = "Right"
        SummarySettings11.Appearance = Appearance74
        SummarySettings11.DisplayFormat = "${0:#,##0.#0}"
        SummarySettings11.SummaryDisplayArea = CType((Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.BottomFixed Or Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.InGroupByRows), Infragistics.Win.UltraWinGrid.SummaryDisplayAreas)
        Appearance75.FontData.BoldAsString = "True"
        Appearance75.TextHAlignAsString = "Right"
        SummarySettings12.Appearance = Appearance75
        SummarySettings12.DisplayFormat = "${0:#,##0.#0}"
        SummarySettings12.SummaryDisplayArea = CType((Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.BottomFixed Or Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.InGroupByRows), Infragistics.Win.UltraWinGrid.SummaryDisplayAreas)
        Appearance76.FontData.BoldAsString = "True"
        Appearance76.TextHAlignAsString = "Right"
        SummarySettings13.Appearance = Appearance76
        SummarySettings13.DisplayFormat = "${0:#,##0.#0}"
        SummarySettings13.SummaryDisplayArea = CType((Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.BottomFixed Or Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.InGroupByRows), Infragistics.Win.UltraWinGrid.SummaryDisplayAreas)
        Appearance77.FontData.BoldAsString = "True"
        Appearance77.TextHAlignAsString = "Right"
        SummarySettings14.Appearance = Appearance77
        SummarySettings14.DisplayFormat = "${0:#,##0.#0}"
        SummarySettings14.SummaryDisplayArea = CType((Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.BottomFixed Or Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.InGroupByRows), Infragistics.Win.UltraWinGrid.SummaryDisplayAreas)
        UltraGridBand3.Summaries.AddRange(New Infragistics.Win.UltraWinGrid.SummarySettings() {SummarySettings8, SummarySettings9, SummarySettings10, SummarySettings11, SummarySettings12, SummarySettings13, SummarySettings14})
        UltraGridBand3.SummaryFooterCaption = "Grand Summaries"
        Me.DGV_WIP_BALANCE_BY_GL.DisplayLayout.BandsSerializer.Add(UltraGridBand3)
        Me.DGV_WIP_BALANCE_BY_GL.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_WIP_BALANCE_BY_GL.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.DGV_WIP_BALANCE_BY_GL.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_WIP_BALANCE_BY_GL.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_WIP_BALANCE_BY_GL.DisplayLayout.Override.AllowRowSummaries = Infragistics.Win.UltraWinGrid.AllowRowSummaries.SingleSummary
        Me.DGV_WIP_BALANCE_BY_GL.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_WIP_BALANCE_BY_GL.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DGV_WIP_BALANCE_BY_GL.DisplayLayout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
        Me.DGV_WIP_BALANCE_BY_GL.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_WIP_BALANCE_BY_GL.DisplayLayout.Override.SummaryDisplayArea = Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.BottomFixed
        Me.DGV_WIP_BALANCE_BY_GL.DisplayLayout.Override.SummaryFooterCaptionVisible = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_WIP_BALANCE_BY_GL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_WIP_BALANCE_BY_GL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_WIP_BALANCE_BY_GL.Location = New System.Drawing.Point(0, 32)
        Me.DGV_WIP_BALANCE_BY_GL.Name = "DGV_WIP_BALANCE_BY_GL"
        Me.DGV_WIP_BALANCE_BY_GL.Size = New System.Drawing.Size(1360, 460)
        Me.DGV_WIP_BALANCE_BY_GL.TabIndex = 95
        Me.DGV_WIP_BALANCE_BY_GL.Text = "WIP Balance by GL"
        '
        'WIP_BALANCE_BY_GLBindingSource
        '
        Me.WIP_BALANCE_BY_GLBindingSource.DataMember = "WIP_BALANCE_BY_GL"
        Me.WIP_BALANCE_BY_GLBindingSource.DataSource = Me.DsWIP
        '
        'UltraPanel5
        '
        '
        'UltraPanel5.ClientArea
        '
        Me.UltraPanel5.ClientArea.Controls.Add(Me.BtnQuickPrintDGV_INV_BALANCE_BY_GL)
        Me.UltraPanel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.UltraPanel5.Location = New System.Drawing.Point(0, 0)
        Me.UltraPanel5.Name = "UltraPanel5"
        Me.UltraPanel5.Size = New System.Drawing.Size(1360, 32)
        Me.UltraPanel5.TabIndex = 96
        '
        'BtnQuickPrintDGV_INV_BALANCE_BY_GL
        '
        Me.BtnQuickPrintDGV_INV_BALANCE_BY_GL.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance78.Image = Global.WelvoVex.My.Resources.Resources.Printer
        Me.BtnQuickPrintDGV_INV_BALANCE_BY_GL.Appearance = Appearance78
        Me.BtnQuickPrintDGV_INV_BALANCE_BY_GL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnQuickPrintDGV_INV_BALANCE_BY_GL.Location = New System.Drawing.Point(1264, 5)
        Me.BtnQuickPrintDGV_INV_BALANCE_BY_GL.Name = "BtnQuickPrintDGV_INV_BALANCE_BY_GL"
        Me.BtnQuickPrintDGV_INV_BALANCE_BY_GL.Size = New System.Drawing.Size(90, 23)
        Me.BtnQuickPrintDGV_INV_BALANCE_BY_GL.TabIndex = 94
        Me.BtnQuickPrintDGV_INV_BALANCE_BY_GL.Text = "Quick Print"
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(1360, 492)
        '
        'Btn_export_to_excel
        '
        Appearance83.Image = Global.WelvoVex.My.Resources.Resources.ExcelExport
        Me.Btn_export_to_excel.Appearance = Appearance83
        Me.Btn_export_to_excel.ImageSize = New System.Drawing.Size(24, 24)
        Me.Btn_export_to_excel.Location = New System.Drawing.Point(468, 95)
        Me.Btn_export_to_excel.Name = "Btn_export_to_excel"
        Me.Btn_export_to_excel.Size = New System.Drawing.Size(121, 45)
        Me.Btn_export_to_excel.TabIndex = 97
        Me.Btn_export_to_excel.Text = "Export to Excel"
        '
        'Label5
        '
        Me.Label5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label5.Location = New System.Drawing.Point(14, 9)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(138, 20)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label5, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label5.TabIndex = 95
        Me.Label5.Text = "Work in Process"
        '
        'Btn_Refresh
        '
        Appearance81.Image = Global.WelvoVex.My.Resources.Resources.Refresh
        Me.Btn_Refresh.Appearance = Appearance81
        Me.Btn_Refresh.ImageSize = New System.Drawing.Size(24, 24)
        Me.Btn_Refresh.Location = New System.Drawing.Point(468, 44)
        Me.Btn_Refresh.Name = "Btn_Refresh"
        Me.Btn_Refresh.Size = New System.Drawing.Size(121, 45)
        Me.Btn_Refresh.TabIndex = 96
        Me.Btn_Refresh.Text = "Refresh"
        '
        'CMBO_DATABASES
        '
        Me.CMBO_DATABASES.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CMBO_DATABASES.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.CMBO_DATABASES.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMBO_DATABASES.Location = New System.Drawing.Point(1213, 11)
        Me.CMBO_DATABASES.Name = "CMBO_DATABASES"
        Me.CMBO_DATABASES.Size = New System.Drawing.Size(138, 28)
        Me.CMBO_DATABASES.TabIndex = 94
        '
        'LabelTitulo
        '
        Me.LabelTitulo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelTitulo.AutoSize = True
        Me.LabelTitulo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTitulo.ForeColor = System.Drawing.Color.DarkBlue
        Me.LabelTitulo.Location = New System.Drawing.Point(1116, 14)
        Me.LabelTitulo.Name = "LabelTitulo"
        Me.LabelTitulo.Size = New System.Drawing.Size(92, 20)
        Me.InboxControlStyler1.SetStyleSettings(Me.LabelTitulo, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LabelTitulo.TabIndex = 98
        Me.LabelTitulo.Text = "Database:"
        '
        'DT_PICKER
        '
        Me.DT_PICKER.DateButtons.Add(DateButton1)
        Me.DT_PICKER.Location = New System.Drawing.Point(127, 8)
        Me.DT_PICKER.Name = "DT_PICKER"
        Me.DT_PICKER.NonAutoSizeHeight = 21
        Me.DT_PICKER.Size = New System.Drawing.Size(114, 21)
        Me.DT_PICKER.TabIndex = 100
        Me.DT_PICKER.Value = New Date(2017, 4, 29, 0, 0, 0, 0)
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(113, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label2.TabIndex = 99
        Me.Label2.Text = "Transaction Date (<=):"
        '
        'BGW_CALC_WIP
        '
        Me.BGW_CALC_WIP.WorkerReportsProgress = True
        Me.BGW_CALC_WIP.WorkerSupportsCancellation = True
        '
        'UltraPanel1
        '
        Appearance80.BorderColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.UltraPanel1.Appearance = Appearance80
        Me.UltraPanel1.BorderStyle = Infragistics.Win.UIElementBorderStyle.Etched
        '
        'UltraPanel1.ClientArea
        '
        Me.UltraPanel1.ClientArea.Controls.Add(Me.LalDifference)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Lbl_Difference)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Lbl_Tot_WIP_balance)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.LabWIPBalSysCur)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Lbl_Tot_WIP)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Label6)
        Me.UltraPanel1.Location = New System.Drawing.Point(709, 44)
        Me.UltraPanel1.Name = "UltraPanel1"
        Me.UltraPanel1.Size = New System.Drawing.Size(284, 96)
        Me.UltraPanel1.TabIndex = 103
        '
        'LalDifference
        '
        Me.LalDifference.AutoSize = True
        Me.LalDifference.Location = New System.Drawing.Point(91, 61)
        Me.LalDifference.Name = "LalDifference"
        Me.LalDifference.Size = New System.Drawing.Size(59, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LalDifference, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LalDifference.TabIndex = 104
        Me.LalDifference.Text = "Difference:"
        Me.LalDifference.Visible = False
        '
        'Lbl_Difference
        '
        Me.Lbl_Difference.AutoSize = True
        Me.Lbl_Difference.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Difference.Location = New System.Drawing.Point(152, 61)
        Me.Lbl_Difference.Name = "Lbl_Difference"
        Me.Lbl_Difference.Size = New System.Drawing.Size(11, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Lbl_Difference, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Lbl_Difference.TabIndex = 103
        Me.Lbl_Difference.Text = "-"
        Me.Lbl_Difference.Visible = False
        '
        'Lbl_Tot_WIP_balance
        '
        Me.Lbl_Tot_WIP_balance.AutoSize = True
        Me.Lbl_Tot_WIP_balance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Tot_WIP_balance.Location = New System.Drawing.Point(152, 40)
        Me.Lbl_Tot_WIP_balance.Name = "Lbl_Tot_WIP_balance"
        Me.Lbl_Tot_WIP_balance.Size = New System.Drawing.Size(11, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Lbl_Tot_WIP_balance, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Lbl_Tot_WIP_balance.TabIndex = 102
        Me.Lbl_Tot_WIP_balance.Text = "-"
        Me.Lbl_Tot_WIP_balance.Visible = False
        '
        'LabWIPBalSysCur
        '
        Me.LabWIPBalSysCur.AutoSize = True
        Me.LabWIPBalSysCur.Location = New System.Drawing.Point(16, 40)
        Me.LabWIPBalSysCur.Name = "LabWIPBalSysCur"
        Me.LabWIPBalSysCur.Size = New System.Drawing.Size(138, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LabWIPBalSysCur, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LabWIPBalSysCur.TabIndex = 101
        Me.LabWIPBalSysCur.Text = "WIP Balance Sys Currency:"
        Me.LabWIPBalSysCur.Visible = False
        '
        'Lbl_Tot_WIP
        '
        Me.Lbl_Tot_WIP.AutoSize = True
        Me.Lbl_Tot_WIP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Tot_WIP.Location = New System.Drawing.Point(152, 18)
        Me.Lbl_Tot_WIP.Name = "Lbl_Tot_WIP"
        Me.Lbl_Tot_WIP.Size = New System.Drawing.Size(11, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Lbl_Tot_WIP, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Lbl_Tot_WIP.TabIndex = 100
        Me.Lbl_Tot_WIP.Text = "-"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(56, 18)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(96, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label6, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label6.TabIndex = 99
        Me.Label6.Text = "WIP Sys Currency:"
        '
        'LBL_EnhancementReq
        '
        Me.LBL_EnhancementReq.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LBL_EnhancementReq.AutoSize = True
        Me.LBL_EnhancementReq.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LBL_EnhancementReq.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_EnhancementReq.ForeColor = System.Drawing.Color.Blue
        Me.LBL_EnhancementReq.Location = New System.Drawing.Point(955, 12)
        Me.LBL_EnhancementReq.Name = "LBL_EnhancementReq"
        Me.LBL_EnhancementReq.Size = New System.Drawing.Size(116, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LBL_EnhancementReq, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LBL_EnhancementReq.TabIndex = 108
        Me.LBL_EnhancementReq.Text = "Request Enhancement"
        '
        'UltraPanel2
        '
        Appearance45.BorderColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.UltraPanel2.Appearance = Appearance45
        Me.UltraPanel2.BorderStyle = Infragistics.Win.UIElementBorderStyle.Etched
        '
        'UltraPanel2.ClientArea
        '
        Me.UltraPanel2.ClientArea.Controls.Add(Me.CHK_GET_CO_INFO)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.CHK_TEMP_DISABLE_LOGIC_EXT)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.CHK_OPEN_ORDERS_ONLY)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.Label1)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.TB_WO)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.CMBO_POSTING_DATES)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.CHK_RECONCILE_WITH_WIP_BAL)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.Label3)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.DT_PICKER)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.Label2)
        Me.UltraPanel2.Location = New System.Drawing.Point(10, 44)
        Me.UltraPanel2.Name = "UltraPanel2"
        Me.UltraPanel2.Size = New System.Drawing.Size(452, 96)
        Me.UltraPanel2.TabIndex = 104
        '
        'CHK_GET_CO_INFO
        '
        Me.CHK_GET_CO_INFO.AutoSize = True
        Me.CHK_GET_CO_INFO.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CHK_GET_CO_INFO.Location = New System.Drawing.Point(287, 50)
        Me.CHK_GET_CO_INFO.Name = "CHK_GET_CO_INFO"
        Me.CHK_GET_CO_INFO.Size = New System.Drawing.Size(146, 17)
        Me.CHK_GET_CO_INFO.TabIndex = 110
        Me.CHK_GET_CO_INFO.Text = "Get Linked Cust Ord Info"
        '
        'CHK_TEMP_DISABLE_LOGIC_EXT
        '
        Me.CHK_TEMP_DISABLE_LOGIC_EXT.AutoSize = True
        Me.CHK_TEMP_DISABLE_LOGIC_EXT.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CHK_TEMP_DISABLE_LOGIC_EXT.Location = New System.Drawing.Point(295, 72)
        Me.CHK_TEMP_DISABLE_LOGIC_EXT.Name = "CHK_TEMP_DISABLE_LOGIC_EXT"
        Me.CHK_TEMP_DISABLE_LOGIC_EXT.Size = New System.Drawing.Size(138, 17)
        Me.CHK_TEMP_DISABLE_LOGIC_EXT.TabIndex = 109
        Me.CHK_TEMP_DISABLE_LOGIC_EXT.Text = "Disable Logic Extender"
        UltraToolTipInfo3.ToolTipText = "When checked, the Logic Extender will be temporarily disabled"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.CHK_TEMP_DISABLE_LOGIC_EXT, UltraToolTipInfo3)
        '
        'CHK_OPEN_ORDERS_ONLY
        '
        Me.CHK_OPEN_ORDERS_ONLY.AutoSize = True
        Me.CHK_OPEN_ORDERS_ONLY.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CHK_OPEN_ORDERS_ONLY.Location = New System.Drawing.Point(320, 28)
        Me.CHK_OPEN_ORDERS_ONLY.Name = "CHK_OPEN_ORDERS_ONLY"
        Me.CHK_OPEN_ORDERS_ONLY.Size = New System.Drawing.Size(113, 17)
        Me.CHK_OPEN_ORDERS_ONLY.TabIndex = 108
        Me.CHK_OPEN_ORDERS_ONLY.Text = "Open Orders Only"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(54, 67)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label1.TabIndex = 107
        Me.Label1.Text = "Work Order:"
        '
        'TB_WO
        '
        Me.TB_WO.Location = New System.Drawing.Point(127, 63)
        Me.TB_WO.Name = "TB_WO"
        Me.TB_WO.Size = New System.Drawing.Size(114, 21)
        Me.TB_WO.TabIndex = 106
        '
        'CMBO_POSTING_DATES
        '
        Me.CMBO_POSTING_DATES.Location = New System.Drawing.Point(127, 36)
        Me.CMBO_POSTING_DATES.Name = "CMBO_POSTING_DATES"
        Me.CMBO_POSTING_DATES.Size = New System.Drawing.Size(114, 21)
        Me.CMBO_POSTING_DATES.TabIndex = 105
        '
        'CHK_RECONCILE_WITH_WIP_BAL
        '
        Me.CHK_RECONCILE_WITH_WIP_BAL.AutoSize = True
        Me.CHK_RECONCILE_WITH_WIP_BAL.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CHK_RECONCILE_WITH_WIP_BAL.Location = New System.Drawing.Point(265, 6)
        Me.CHK_RECONCILE_WITH_WIP_BAL.Name = "CHK_RECONCILE_WITH_WIP_BAL"
        Me.CHK_RECONCILE_WITH_WIP_BAL.Size = New System.Drawing.Size(168, 17)
        Me.CHK_RECONCILE_WITH_WIP_BAL.TabIndex = 104
        Me.CHK_RECONCILE_WITH_WIP_BAL.Text = "Reconcile with WIP Balances"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(50, 39)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(71, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label3, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label3.TabIndex = 103
        Me.Label3.Text = "Posting Date:"
        '
        'DsInventory
        '
        Me.DsInventory.DataSetName = "DsInventory"
        Me.DsInventory.EnforceConstraints = False
        Me.DsInventory.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'TAB_CONTROL
        '
        Me.TAB_CONTROL.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.TAB_CONTROL.Controls.Add(Me.UltraTabPageControl1)
        Me.TAB_CONTROL.Controls.Add(Me.UltraTabPageControl2)
        Me.TAB_CONTROL.Controls.Add(Me.UltraTabPageControl3)
        Me.TAB_CONTROL.Controls.Add(Me.UltraTabPageControl4)
        Me.TAB_CONTROL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TAB_CONTROL.Location = New System.Drawing.Point(0, 146)
        Me.TAB_CONTROL.Name = "TAB_CONTROL"
        Me.TAB_CONTROL.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.TAB_CONTROL.Size = New System.Drawing.Size(1362, 515)
        Me.TAB_CONTROL.TabIndex = 105
        UltraTab1.Key = "WIP Analysis"
        UltraTab1.TabPage = Me.UltraTabPageControl1
        UltraTab1.Text = "WIP Analysis"
        UltraTab2.Key = "WIP Evolution"
        UltraTab2.TabPage = Me.UltraTabPageControl2
        UltraTab2.Text = "WIP Evolution"
        UltraTab3.Key = "WIP_BAL_BY_GL"
        UltraTab3.TabPage = Me.UltraTabPageControl4
        UltraTab3.Text = "WIP Balance by GL"
        UltraTab4.TabPage = Me.UltraTabPageControl3
        UltraTab4.Text = "Hidden"
        UltraTab4.Visible = False
        Me.TAB_CONTROL.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3, UltraTab4})
        Me.TAB_CONTROL.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2007
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(1360, 492)
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.ContainingControl = Me
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 146)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.LineShape1})
        Me.ShapeContainer1.Size = New System.Drawing.Size(1362, 515)
        Me.ShapeContainer1.TabIndex = 106
        Me.ShapeContainer1.TabStop = False
        '
        'LineShape1
        '
        Me.LineShape1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LineShape1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(46, Byte), Integer), CType(CType(151, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.LineShape1.Name = "LineShape1"
        Me.LineShape1.X1 = 10
        Me.LineShape1.X2 = 1348
        Me.LineShape1.Y1 = 45
        Me.LineShape1.Y2 = 45
        '
        'LBL_VERSION
        '
        Me.LBL_VERSION.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LBL_VERSION.AutoSize = True
        Me.LBL_VERSION.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_VERSION.ForeColor = System.Drawing.Color.Maroon
        Me.LBL_VERSION.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LBL_VERSION.Location = New System.Drawing.Point(1240, 118)
        Me.LBL_VERSION.Name = "LBL_VERSION"
        Me.LBL_VERSION.Size = New System.Drawing.Size(68, 12)
        Me.InboxControlStyler1.SetStyleSettings(Me.LBL_VERSION, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LBL_VERSION.TabIndex = 109
        Me.LBL_VERSION.Text = "Visual Version:"
        Me.LBL_VERSION.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblSite
        '
        Me.LblSite.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblSite.AutoSize = True
        Me.LblSite.BackColor = System.Drawing.Color.Transparent
        Me.LblSite.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblSite.ForeColor = System.Drawing.Color.DarkBlue
        Me.LblSite.Location = New System.Drawing.Point(1140, 50)
        Me.LblSite.Name = "LblSite"
        Me.LblSite.Size = New System.Drawing.Size(67, 20)
        Me.InboxControlStyler1.SetStyleSettings(Me.LblSite, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LblSite.TabIndex = 114
        Me.LblSite.Text = "Site Id:"
        Me.LblSite.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(618, 54)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label4, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label4.TabIndex = 116
        Me.Label4.Text = "Smart Views"
        '
        'UltraPanel6
        '
        Me.UltraPanel6.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        '
        'UltraPanel6.ClientArea
        '
        Me.UltraPanel6.ClientArea.Controls.Add(Me.Label4)
        Me.UltraPanel6.ClientArea.Controls.Add(Me.PA_SAVE_LAYOUTS)
        Me.UltraPanel6.ClientArea.Controls.Add(Me.LblSite)
        Me.UltraPanel6.ClientArea.Controls.Add(Me.CMBO_SITE)
        Me.UltraPanel6.ClientArea.Controls.Add(Me.LBL_VERSION)
        Me.UltraPanel6.ClientArea.Controls.Add(Me.Label5)
        Me.UltraPanel6.ClientArea.Controls.Add(Me.CMBO_DATABASES)
        Me.UltraPanel6.ClientArea.Controls.Add(Me.LabelTitulo)
        Me.UltraPanel6.ClientArea.Controls.Add(Me.LBL_EnhancementReq)
        Me.UltraPanel6.ClientArea.Controls.Add(Me.Btn_export_to_excel)
        Me.UltraPanel6.ClientArea.Controls.Add(Me.Btn_Refresh)
        Me.UltraPanel6.ClientArea.Controls.Add(Me.UltraPanel1)
        Me.UltraPanel6.ClientArea.Controls.Add(Me.UltraPanel2)
        Me.UltraPanel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.UltraPanel6.Location = New System.Drawing.Point(0, 0)
        Me.UltraPanel6.Name = "UltraPanel6"
        Me.UltraPanel6.Size = New System.Drawing.Size(1362, 146)
        Me.UltraPanel6.TabIndex = 109
        '
        'PA_SAVE_LAYOUTS
        '
        Me.PA_SAVE_LAYOUTS.BorderStyle = Infragistics.Win.UIElementBorderStyle.Etched
        '
        'PA_SAVE_LAYOUTS.ClientArea
        '
        Me.PA_SAVE_LAYOUTS.ClientArea.Controls.Add(Me.Btn_Load_Layout)
        Me.PA_SAVE_LAYOUTS.ClientArea.Controls.Add(Me.Btn_Save_Layout)
        Me.PA_SAVE_LAYOUTS.Location = New System.Drawing.Point(610, 73)
        Me.PA_SAVE_LAYOUTS.Name = "PA_SAVE_LAYOUTS"
        Me.PA_SAVE_LAYOUTS.Size = New System.Drawing.Size(83, 56)
        Me.PA_SAVE_LAYOUTS.TabIndex = 115
        '
        'Btn_Load_Layout
        '
        Me.Btn_Load_Layout.Location = New System.Drawing.Point(9, 6)
        Me.Btn_Load_Layout.Name = "Btn_Load_Layout"
        Me.Btn_Load_Layout.Size = New System.Drawing.Size(60, 19)
        Me.Btn_Load_Layout.TabIndex = 2
        Me.Btn_Load_Layout.Text = "Load"
        '
        'Btn_Save_Layout
        '
        Me.Btn_Save_Layout.Location = New System.Drawing.Point(9, 28)
        Me.Btn_Save_Layout.Name = "Btn_Save_Layout"
        Me.Btn_Save_Layout.Size = New System.Drawing.Size(60, 19)
        Me.Btn_Save_Layout.TabIndex = 1
        Me.Btn_Save_Layout.Text = "Save"
        '
        'CMBO_SITE
        '
        Me.CMBO_SITE.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CMBO_SITE.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.CMBO_SITE.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMBO_SITE.Location = New System.Drawing.Point(1213, 45)
        Me.CMBO_SITE.Name = "CMBO_SITE"
        Me.CMBO_SITE.Size = New System.Drawing.Size(138, 28)
        Me.CMBO_SITE.TabIndex = 113
        Me.CMBO_SITE.Visible = False
        '
        'FWIP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1362, 661)
        Me.Controls.Add(Me.TAB_CONTROL)
        Me.Controls.Add(Me.ShapeContainer1)
        Me.Controls.Add(Me.UltraPanel6)
        Me.MinimumSize = New System.Drawing.Size(1200, 500)
        Me.Name = "FWIP"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "WIP Analysis"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.UltraTabPageControl1.ResumeLayout(False)
        CType(Me.DGV_WIP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WIP_CALCBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsWIP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraPanel3.ClientArea.ResumeLayout(False)
        Me.UltraPanel3.ClientArea.PerformLayout()
        Me.UltraPanel3.ResumeLayout(False)
        CType(Me.ChkShowSplitInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.UltraPanel4.ClientArea.ResumeLayout(False)
        Me.UltraPanel4.ResumeLayout(False)
        CType(Me.DGV_WIP_EVOLUTION, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WIP_EVOLBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl4.ResumeLayout(False)
        CType(Me.DGV_WIP_BALANCE_BY_GL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WIP_BALANCE_BY_GLBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraPanel5.ClientArea.ResumeLayout(False)
        Me.UltraPanel5.ResumeLayout(False)
        CType(Me.CMBO_DATABASES, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DT_PICKER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraPanel1.ClientArea.ResumeLayout(False)
        Me.UltraPanel1.ClientArea.PerformLayout()
        Me.UltraPanel1.ResumeLayout(False)
        Me.UltraPanel2.ClientArea.ResumeLayout(False)
        Me.UltraPanel2.ClientArea.PerformLayout()
        Me.UltraPanel2.ResumeLayout(False)
        CType(Me.CHK_GET_CO_INFO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_TEMP_DISABLE_LOGIC_EXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_OPEN_ORDERS_ONLY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_WO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMBO_POSTING_DATES, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_RECONCILE_WITH_WIP_BAL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsInventory, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TAB_CONTROL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TAB_CONTROL.ResumeLayout(False)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraPanel6.ClientArea.ResumeLayout(False)
        Me.UltraPanel6.ClientArea.PerformLayout()
        Me.UltraPanel6.ResumeLayout(False)
        Me.PA_SAVE_LAYOUTS.ClientArea.ResumeLayout(False)
        Me.PA_SAVE_LAYOUTS.ResumeLayout(False)
        CType(Me.CMBO_SITE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
