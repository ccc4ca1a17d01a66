Partial Class FFinBoard
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DESCRIPTIONLabel As System.Windows.Forms.Label
        Dim FORMULALabel As System.Windows.Forms.Label
        Dim PaintElement1 As Infragistics.UltraChart.Resources.Appearance.PaintElement = New Infragistics.UltraChart.Resources.Appearance.PaintElement()
        Dim ColumnChartAppearance1 As Infragistics.UltraChart.Resources.Appearance.ColumnChartAppearance = New Infragistics.UltraChart.Resources.Appearance.ColumnChartAppearance()
        Dim GradientEffect1 As Infragistics.UltraChart.Resources.Appearance.GradientEffect = New Infragistics.UltraChart.Resources.Appearance.GradientEffect()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("test", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraGridBand7 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("FINANCIAL_FORMULAS", -1)
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FORMULA_NAME")
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DATA_TYPE")
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FORMULA_EXPRESSION")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DECIMAL_PLACES")
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DESCRIPTION")
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FORMULA_RESULT")
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem10 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem11 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem12 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem13 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem14 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem15 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem16 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem17 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem18 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("TEMP_FOR_CHART_INCOME_STMT", -1)
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ACCOUNT")
        Dim UltraGridColumn510 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Jan")
        Dim UltraGridColumn610 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Feb")
        Dim UltraGridColumn710 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Mar")
        Dim UltraGridColumn810 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Apr")
        Dim UltraGridColumn910 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("May")
        Dim UltraGridColumn1010 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Jun")
        Dim UltraGridColumn1110 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Jul")
        Dim UltraGridColumn1210 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Aug")
        Dim UltraGridColumn1310 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Sep")
        Dim UltraGridColumn1410 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Oct")
        Dim UltraGridColumn1510 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Nov")
        Dim UltraGridColumn1610 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Dec")
        Dim UltraGridBand2 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("TEMP_FOR_CHART_BAL_SHEET", -1)
        Dim UltraGridColumn17 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ACCOUNT")
        Dim UltraGridColumn510_1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Jan")
        Dim UltraGridColumn610_1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Feb")
        Dim UltraGridColumn710_1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Mar")
        Dim UltraGridColumn810_1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Apr")
        Dim UltraGridColumn910_1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("May")
        Dim UltraGridColumn1010_1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Jun")
        Dim UltraGridColumn1110_1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Jul")
        Dim UltraGridColumn1210_1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Aug")
        Dim UltraGridColumn1310_1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Sep")
        Dim UltraGridColumn1410_1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Oct")
        Dim UltraGridColumn1510_1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Nov")
        Dim UltraGridColumn1610_1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Dec")
        Dim UltraGridBand3 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("REPORT", -1)
        Dim UltraGridColumn11_1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DATABASE")
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("REPORT_ID")
        Dim UltraGridColumn13 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DESCRIPTION")
        Dim UltraGridColumn14 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TITLE")
        Dim UltraGridColumn15 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VERTICAL_ANAL_BASE_ACC_ID")
        Dim UltraGridColumn16 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VERTICAL_ANAL_BASE_ACC_DESC")
        Dim UltraGridColumn17_1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LAST_MODIFIED")
        Dim UltraGridColumn18 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FK_REPORT_REPORT_LINE")
        Dim UltraGridBand4 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("FK_REPORT_REPORT_LINE", 0)
        Dim UltraGridColumn19 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("REPORT_ID")
        Dim UltraGridColumn20 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("NODE_KEY")
        Dim UltraGridColumn21 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PARENT_NODE_KEY")
        Dim UltraGridColumn22 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("NODE_oTEXT")
        Dim UltraGridColumn23 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("NODE_oTYPE")
        Dim UltraGridColumn24 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("NODE_oADD_OR_SUBTRACT")
        Dim Override2 As Infragistics.Win.UltraWinTree.Override = New Infragistics.Win.UltraWinTree.Override()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FFinBoard))
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Increase Decimal Places", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Decrease Decimal Places", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand5 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("BUDGET_TYPE_CODES", -1)
        Dim UltraGridColumn31 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("budget_type")
        Dim UltraGridColumn32 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("budget_code")
        Dim UltraGridColumn33 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BUDGET_AND_CODE")
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("FinBoard")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("FB1")
        Dim ControlContainerTool5 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("ContCtrlYearCurrEntity")
        Dim RibbonGroup2 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("FB2")
        Dim ControlContainerTool8 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("ContCtrlBudget")
        Dim RibbonGroup4 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("FB3")
        Dim ControlContainerTool4 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("ContCtrlCutOff")
        Dim RibbonGroup3 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("FB4")
        Dim ControlContainerTool11 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("ContCtrlDisplay")
        Dim RibbonGroup5 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("FB5")
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Btn_ShowReportList1")
        Dim ButtonTool22 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Btn_Refresh_ActiveTree1")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Btn_ExportReportToExcel1")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Btn_Print_Report1")
        Dim RibbonGroup6 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("FB6")
        Dim ControlContainerTool1 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("ContCtrolDatabase")
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32_1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33_1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ControlContainerTool2 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("ContCtrlYearCurrEntity")
        Dim ControlContainerTool3 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("ContCtrlBudget")
        Dim ControlContainerTool6 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("ContCtrlDisplay")
        Dim ControlContainerTool7 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("ContCtrlCutOff")
        Dim ControlContainerTool9 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("ContCtrolDatabase")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Btn_ShowReportList1")
        Dim Appearance34_1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Btn_Refresh_ActiveTree1")
        Dim Appearance35_1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Btn_Print_Report1")
        Dim Appearance36_1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Btn_ExportReportToExcel1")
        Dim Appearance37_1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.UltraTabPageControl7 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CHART_RATIOS1 = New Infragistics.Win.UltraWinChart.UltraChart()
        Me.AUX_CHART_RATIOSBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DsCharts = New ZenneTec.DsCharts()
        Me.Btn_ReevaluateRatios = New Infragistics.Win.Misc.UltraButton()
        Me.Btn_ExportFormulaToExcel = New Infragistics.Win.Misc.UltraButton()
        Me.LIST_VIEW_FINANCIAL_RATIOS = New Infragistics.Win.UltraWinListView.UltraListView()
        Me.UltraTabPageControl6 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.TB_AUX_PLACEHOLDER_FOR_FORMULA = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.DGV_FINANCIAL_RATIOS_LIST = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.UltraCalcManagerFinancialRatios = New Infragistics.Win.UltraWinCalcManager.UltraCalcManager(Me.components)
        Me.TB_FORMULA = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.FINANCIAL_FORMULASBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DsFormulas = New ZenneTec.DsFormulas()
        Me.Btn_Formula_Assistant = New Infragistics.Win.Misc.UltraButton()
        Me.TB_FINANCIAL_RATIO_DESCRIPTION = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.CMBO_DEC_PLACES = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.CMBO_DATA_TYPE = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.Btn_Save_Formulas = New Infragistics.Win.Misc.UltraButton()
        Me.Btn_Delete_Field = New Infragistics.Win.Misc.UltraButton()
        Me.Btn_Add_Formula = New Infragistics.Win.Misc.UltraButton()
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.DGV_TEMP_FOR_CHART_IS = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.TEMP_FOR_CHART_INCOME_STMTBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DsAccountBalances = New ZenneTec.DsAccountBalances()
        Me.DGV_TEMP_FOR_CHART_BAL_SHEET = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.TEMP_FOR_CHART_BAL_SHEETBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.DGV_REPORTS_DEFINITIONS_HIDDEN = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.REPORTBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DsReports = New ZenneTec.DsReports()
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.TreeEntitySites = New Infragistics.Win.UltraWinTree.UltraTree()
        Me.Btn_Refresh_CHART_INCOME_STMT = New Infragistics.Win.Misc.UltraButton()
        Me.LBL_SHOW_ALL_COLS = New System.Windows.Forms.Label()
        Me.PanelDatabase = New Infragistics.Win.Misc.UltraPanel()
        Me.CMBO_DATABASES = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.UltraProgressBar1 = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.LBL_NOW_DOING = New System.Windows.Forms.Label()
        Me.PanelCutOff = New Infragistics.Win.Misc.UltraPanel()
        Me.OP_PERIODS = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.CMBO_CURRENT_MONTH = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.PanelDisplay = New Infragistics.Win.Misc.UltraPanel()
        Me.CHK_SHOW_CHARTS = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.CHK_SHOW_PREV_YEAR = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.CHK_SHOW_VERTICAL_ANALYSIS = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.CHK_SHOW_CONSOLIDATION = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.CHK_ACC_WITH_ACTIVITY_ONLY = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.CMBO_DIVISOR = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.Btn_Increase_Dec_Places = New Infragistics.Win.Misc.UltraButton()
        Me.Btn_Decrease_Dec_Places = New Infragistics.Win.Misc.UltraButton()
        Me.CHK_SHOW_GRID_LINES = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.PanelBudget = New Infragistics.Win.Misc.UltraPanel()
        Me.CMBO_BUDGET = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.BUDGET_TYPE_CODESBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DsCombos = New ZenneTec.DsCombos()
        Me.CHK_SHOW_BUDGET = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.PanelYearCurrEnity = New Infragistics.Win.Misc.UltraPanel()
        Me.LblEntityOrSites = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.DropDownEntitiesSites = New Infragistics.Win.Misc.UltraDropDownButton()
        Me.ControlContainerTreeEntitySites = New Infragistics.Win.Misc.UltraPopupControlContainer(Me.components)
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.CMBO_YEAR = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.T_COMBO_YEARBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.CMBO_CURRENCY = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.T_COMBO_CURRENCYBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.CMBO_ENTITY = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.T_COMBO_ENTITYBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.TAB_CONTROL = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.FAccountMap_Fill_Panel = New Infragistics.Win.Misc.UltraPanel()
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.InboxControlStyler1 = New Infragistics.Win.AppStyling.Runtime.InboxControlStyler(Me.components)
        Me.AppStylistRuntime1 = New Infragistics.Win.AppStyling.Runtime.AppStylistRuntime(Me.components)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.ultraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.ExcelExporterFormattedTree = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.REPORTS_PERMISSION_CTROLBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.Worker = New System.ComponentModel.BackgroundWorker()
        Me.ACCOUNTBindingSource1 = New System.Windows.Forms.BindingSource(Me.components)
        Me.DsAccounts = New ZenneTec.DsAccounts()
        Me.ACCOUNT_BUDGETBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        DESCRIPTIONLabel = New System.Windows.Forms.Label()
        FORMULALabel = New System.Windows.Forms.Label()
        Me.UltraTabPageControl7.SuspendLayout()
        CType(Me.CHART_RATIOS1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AUX_CHART_RATIOSBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsCharts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LIST_VIEW_FINANCIAL_RATIOS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl6.SuspendLayout()
        CType(Me.TB_AUX_PLACEHOLDER_FOR_FORMULA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGV_FINANCIAL_RATIOS_LIST, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraCalcManagerFinancialRatios, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_FORMULA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FINANCIAL_FORMULASBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsFormulas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_FINANCIAL_RATIO_DESCRIPTION, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMBO_DEC_PLACES, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMBO_DATA_TYPE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl4.SuspendLayout()
        CType(Me.DGV_TEMP_FOR_CHART_IS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TEMP_FOR_CHART_INCOME_STMTBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsAccountBalances, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGV_TEMP_FOR_CHART_BAL_SHEET, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TEMP_FOR_CHART_BAL_SHEETBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl3.SuspendLayout()
        CType(Me.DGV_REPORTS_DEFINITIONS_HIDDEN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.REPORTBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsReports, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl5.SuspendLayout()
        CType(Me.TreeEntitySites, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelDatabase.ClientArea.SuspendLayout()
        Me.PanelDatabase.SuspendLayout()
        CType(Me.CMBO_DATABASES, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelCutOff.ClientArea.SuspendLayout()
        Me.PanelCutOff.SuspendLayout()
        CType(Me.OP_PERIODS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMBO_CURRENT_MONTH, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelDisplay.ClientArea.SuspendLayout()
        Me.PanelDisplay.SuspendLayout()
        CType(Me.CHK_SHOW_CHARTS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_SHOW_PREV_YEAR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_SHOW_VERTICAL_ANALYSIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_SHOW_CONSOLIDATION, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_ACC_WITH_ACTIVITY_ONLY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMBO_DIVISOR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_SHOW_GRID_LINES, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelBudget.ClientArea.SuspendLayout()
        Me.PanelBudget.SuspendLayout()
        CType(Me.CMBO_BUDGET, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BUDGET_TYPE_CODESBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsCombos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_SHOW_BUDGET, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelYearCurrEnity.ClientArea.SuspendLayout()
        Me.PanelYearCurrEnity.SuspendLayout()
        CType(Me.CMBO_YEAR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.T_COMBO_YEARBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMBO_CURRENCY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.T_COMBO_CURRENCYBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMBO_ENTITY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.T_COMBO_ENTITYBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TAB_CONTROL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TAB_CONTROL.SuspendLayout()
        Me.FAccountMap_Fill_Panel.ClientArea.SuspendLayout()
        Me.FAccountMap_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ultraToolbarsManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.REPORTS_PERMISSION_CTROLBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ACCOUNTBindingSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsAccounts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ACCOUNT_BUDGETBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DESCRIPTIONLabel
        '
        DESCRIPTIONLabel.AutoSize = True
        DESCRIPTIONLabel.Location = New System.Drawing.Point(576, 201)
        DESCRIPTIONLabel.Name = "DESCRIPTIONLabel"
        DESCRIPTIONLabel.Size = New System.Drawing.Size(191, 13)
        Me.InboxControlStyler1.SetStyleSettings(DESCRIPTIONLabel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        DESCRIPTIONLabel.TabIndex = 114
        DESCRIPTIONLabel.Text = "Description of selected Financial Ratio:"
        '
        'FORMULALabel
        '
        FORMULALabel.AutoSize = True
        FORMULALabel.Location = New System.Drawing.Point(576, 29)
        FORMULALabel.Name = "FORMULALabel"
        FORMULALabel.Size = New System.Drawing.Size(339, 13)
        Me.InboxControlStyler1.SetStyleSettings(FORMULALabel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        FORMULALabel.TabIndex = 112
        FORMULALabel.Text = "Formula of selected Financial Ratio ( all fields must be enclosed by [ ]  )"
        '
        'UltraTabPageControl7
        '
        Me.UltraTabPageControl7.Controls.Add(Me.Label2)
        Me.UltraTabPageControl7.Controls.Add(Me.Label1)
        Me.UltraTabPageControl7.Controls.Add(Me.CHART_RATIOS1)
        Me.UltraTabPageControl7.Controls.Add(Me.Btn_ReevaluateRatios)
        Me.UltraTabPageControl7.Controls.Add(Me.Btn_ExportFormulaToExcel)
        Me.UltraTabPageControl7.Controls.Add(Me.LIST_VIEW_FINANCIAL_RATIOS)
        Me.UltraTabPageControl7.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl7.Name = "UltraTabPageControl7"
        Me.UltraTabPageControl7.Size = New System.Drawing.Size(1146, 488)
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(391, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label2.TabIndex = 124
        Me.Label2.Text = "Chart"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(10, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(124, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label1.TabIndex = 123
        Me.Label1.Text = "Financial Ratios"
        '
        'CHART_RATIOS1
        '
        Me.CHART_RATIOS1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CHART_RATIOS1.Axis.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(220, Byte), Integer))
        PaintElement1.ElementType = Infragistics.UltraChart.Shared.Styles.PaintElementType.None
        PaintElement1.Fill = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.CHART_RATIOS1.Axis.PE = PaintElement1
        Me.CHART_RATIOS1.Axis.X.Extent = 24
        Me.CHART_RATIOS1.Axis.X.Labels.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.CHART_RATIOS1.Axis.X.Labels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.CHART_RATIOS1.Axis.X.Labels.ItemFormatString = "<ITEM_LABEL>"
        Me.CHART_RATIOS1.Axis.X.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.CHART_RATIOS1.Axis.X.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.CHART_RATIOS1.Axis.X.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.CHART_RATIOS1.Axis.X.Labels.SeriesLabels.FontColor = System.Drawing.Color.DimGray
        Me.CHART_RATIOS1.Axis.X.Labels.SeriesLabels.FormatString = ""
        Me.CHART_RATIOS1.Axis.X.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Center
        Me.CHART_RATIOS1.Axis.X.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.CHART_RATIOS1.Axis.X.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.CHART_RATIOS1.Axis.X.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.CHART_RATIOS1.Axis.X.Labels.SeriesLabels.Visible = True
        Me.CHART_RATIOS1.Axis.X.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.CHART_RATIOS1.Axis.X.Labels.Visible = True
        Me.CHART_RATIOS1.Axis.X.LineThickness = 1
        Me.CHART_RATIOS1.Axis.X.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.CHART_RATIOS1.Axis.X.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.CHART_RATIOS1.Axis.X.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.CHART_RATIOS1.Axis.X.MajorGridLines.Visible = True
        Me.CHART_RATIOS1.Axis.X.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.CHART_RATIOS1.Axis.X.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.CHART_RATIOS1.Axis.X.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.CHART_RATIOS1.Axis.X.MinorGridLines.Visible = False
        Me.CHART_RATIOS1.Axis.X.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
        Me.CHART_RATIOS1.Axis.X.Visible = True
        Me.CHART_RATIOS1.Axis.X2.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.CHART_RATIOS1.Axis.X2.Labels.FontColor = System.Drawing.Color.Gray
        Me.CHART_RATIOS1.Axis.X2.Labels.HorizontalAlign = System.Drawing.StringAlignment.Far
        Me.CHART_RATIOS1.Axis.X2.Labels.ItemFormatString = "<ITEM_LABEL>"
        Me.CHART_RATIOS1.Axis.X2.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.CHART_RATIOS1.Axis.X2.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.Horizontal
        Me.CHART_RATIOS1.Axis.X2.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.CHART_RATIOS1.Axis.X2.Labels.SeriesLabels.FontColor = System.Drawing.Color.Gray
        Me.CHART_RATIOS1.Axis.X2.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Center
        Me.CHART_RATIOS1.Axis.X2.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.CHART_RATIOS1.Axis.X2.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.CHART_RATIOS1.Axis.X2.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.CHART_RATIOS1.Axis.X2.Labels.SeriesLabels.Visible = True
        Me.CHART_RATIOS1.Axis.X2.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.CHART_RATIOS1.Axis.X2.Labels.Visible = False
        Me.CHART_RATIOS1.Axis.X2.LineThickness = 1
        Me.CHART_RATIOS1.Axis.X2.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.CHART_RATIOS1.Axis.X2.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.CHART_RATIOS1.Axis.X2.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.CHART_RATIOS1.Axis.X2.MajorGridLines.Visible = True
        Me.CHART_RATIOS1.Axis.X2.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.CHART_RATIOS1.Axis.X2.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.CHART_RATIOS1.Axis.X2.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.CHART_RATIOS1.Axis.X2.MinorGridLines.Visible = False
        Me.CHART_RATIOS1.Axis.X2.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
        Me.CHART_RATIOS1.Axis.X2.Visible = False
        Me.CHART_RATIOS1.Axis.Y.Extent = 46
        Me.CHART_RATIOS1.Axis.Y.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.CHART_RATIOS1.Axis.Y.Labels.FontColor = System.Drawing.Color.DimGray
        Me.CHART_RATIOS1.Axis.Y.Labels.HorizontalAlign = System.Drawing.StringAlignment.Far
        Me.CHART_RATIOS1.Axis.Y.Labels.ItemFormatString = "<DATA_VALUE:00.##>"
        Me.CHART_RATIOS1.Axis.Y.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.CHART_RATIOS1.Axis.Y.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.CHART_RATIOS1.Axis.Y.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.CHART_RATIOS1.Axis.Y.Labels.SeriesLabels.FontColor = System.Drawing.Color.DimGray
        Me.CHART_RATIOS1.Axis.Y.Labels.SeriesLabels.FormatString = ""
        Me.CHART_RATIOS1.Axis.Y.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Far
        Me.CHART_RATIOS1.Axis.Y.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.CHART_RATIOS1.Axis.Y.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.Horizontal
        Me.CHART_RATIOS1.Axis.Y.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.CHART_RATIOS1.Axis.Y.Labels.SeriesLabels.Visible = True
        Me.CHART_RATIOS1.Axis.Y.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.CHART_RATIOS1.Axis.Y.Labels.Visible = True
        Me.CHART_RATIOS1.Axis.Y.LineThickness = 1
        Me.CHART_RATIOS1.Axis.Y.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.CHART_RATIOS1.Axis.Y.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.CHART_RATIOS1.Axis.Y.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.CHART_RATIOS1.Axis.Y.MajorGridLines.Visible = True
        Me.CHART_RATIOS1.Axis.Y.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.CHART_RATIOS1.Axis.Y.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.CHART_RATIOS1.Axis.Y.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.CHART_RATIOS1.Axis.Y.MinorGridLines.Visible = False
        Me.CHART_RATIOS1.Axis.Y.TickmarkInterval = 40.0R
        Me.CHART_RATIOS1.Axis.Y.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
        Me.CHART_RATIOS1.Axis.Y.Visible = True
        Me.CHART_RATIOS1.Axis.Y2.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.CHART_RATIOS1.Axis.Y2.Labels.FontColor = System.Drawing.Color.Gray
        Me.CHART_RATIOS1.Axis.Y2.Labels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.CHART_RATIOS1.Axis.Y2.Labels.ItemFormatString = "<DATA_VALUE:00.##>"
        Me.CHART_RATIOS1.Axis.Y2.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.CHART_RATIOS1.Axis.Y2.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.CHART_RATIOS1.Axis.Y2.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.CHART_RATIOS1.Axis.Y2.Labels.SeriesLabels.FontColor = System.Drawing.Color.Gray
        Me.CHART_RATIOS1.Axis.Y2.Labels.SeriesLabels.FormatString = ""
        Me.CHART_RATIOS1.Axis.Y2.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.CHART_RATIOS1.Axis.Y2.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.CHART_RATIOS1.Axis.Y2.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.Horizontal
        Me.CHART_RATIOS1.Axis.Y2.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.CHART_RATIOS1.Axis.Y2.Labels.SeriesLabels.Visible = True
        Me.CHART_RATIOS1.Axis.Y2.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.CHART_RATIOS1.Axis.Y2.Labels.Visible = False
        Me.CHART_RATIOS1.Axis.Y2.LineThickness = 1
        Me.CHART_RATIOS1.Axis.Y2.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.CHART_RATIOS1.Axis.Y2.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.CHART_RATIOS1.Axis.Y2.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.CHART_RATIOS1.Axis.Y2.MajorGridLines.Visible = True
        Me.CHART_RATIOS1.Axis.Y2.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.CHART_RATIOS1.Axis.Y2.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.CHART_RATIOS1.Axis.Y2.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.CHART_RATIOS1.Axis.Y2.MinorGridLines.Visible = False
        Me.CHART_RATIOS1.Axis.Y2.TickmarkInterval = 40.0R
        Me.CHART_RATIOS1.Axis.Y2.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
        Me.CHART_RATIOS1.Axis.Y2.Visible = False
        Me.CHART_RATIOS1.Axis.Z.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.CHART_RATIOS1.Axis.Z.Labels.FontColor = System.Drawing.Color.DimGray
        Me.CHART_RATIOS1.Axis.Z.Labels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.CHART_RATIOS1.Axis.Z.Labels.ItemFormatString = ""
        Me.CHART_RATIOS1.Axis.Z.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.CHART_RATIOS1.Axis.Z.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.CHART_RATIOS1.Axis.Z.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.CHART_RATIOS1.Axis.Z.Labels.SeriesLabels.FontColor = System.Drawing.Color.DimGray
        Me.CHART_RATIOS1.Axis.Z.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.CHART_RATIOS1.Axis.Z.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.CHART_RATIOS1.Axis.Z.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.CHART_RATIOS1.Axis.Z.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.CHART_RATIOS1.Axis.Z.Labels.SeriesLabels.Visible = True
        Me.CHART_RATIOS1.Axis.Z.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.CHART_RATIOS1.Axis.Z.Labels.Visible = False
        Me.CHART_RATIOS1.Axis.Z.LineThickness = 1
        Me.CHART_RATIOS1.Axis.Z.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.CHART_RATIOS1.Axis.Z.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.CHART_RATIOS1.Axis.Z.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.CHART_RATIOS1.Axis.Z.MajorGridLines.Visible = True
        Me.CHART_RATIOS1.Axis.Z.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.CHART_RATIOS1.Axis.Z.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.CHART_RATIOS1.Axis.Z.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.CHART_RATIOS1.Axis.Z.MinorGridLines.Visible = False
        Me.CHART_RATIOS1.Axis.Z.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
        Me.CHART_RATIOS1.Axis.Z.Visible = False
        Me.CHART_RATIOS1.Axis.Z2.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.CHART_RATIOS1.Axis.Z2.Labels.FontColor = System.Drawing.Color.Gray
        Me.CHART_RATIOS1.Axis.Z2.Labels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.CHART_RATIOS1.Axis.Z2.Labels.ItemFormatString = ""
        Me.CHART_RATIOS1.Axis.Z2.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.CHART_RATIOS1.Axis.Z2.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.CHART_RATIOS1.Axis.Z2.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.CHART_RATIOS1.Axis.Z2.Labels.SeriesLabels.FontColor = System.Drawing.Color.Gray
        Me.CHART_RATIOS1.Axis.Z2.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.CHART_RATIOS1.Axis.Z2.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.CHART_RATIOS1.Axis.Z2.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.CHART_RATIOS1.Axis.Z2.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.CHART_RATIOS1.Axis.Z2.Labels.SeriesLabels.Visible = True
        Me.CHART_RATIOS1.Axis.Z2.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.CHART_RATIOS1.Axis.Z2.Labels.Visible = False
        Me.CHART_RATIOS1.Axis.Z2.LineThickness = 1
        Me.CHART_RATIOS1.Axis.Z2.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.CHART_RATIOS1.Axis.Z2.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.CHART_RATIOS1.Axis.Z2.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.CHART_RATIOS1.Axis.Z2.MajorGridLines.Visible = True
        Me.CHART_RATIOS1.Axis.Z2.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.CHART_RATIOS1.Axis.Z2.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.CHART_RATIOS1.Axis.Z2.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.CHART_RATIOS1.Axis.Z2.MinorGridLines.Visible = False
        Me.CHART_RATIOS1.Axis.Z2.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
        Me.CHART_RATIOS1.Axis.Z2.Visible = False
        Me.CHART_RATIOS1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.CHART_RATIOS1.ColorModel.AlphaLevel = CType(150, Byte)
        Me.CHART_RATIOS1.ColorModel.ColorBegin = System.Drawing.Color.Pink
        Me.CHART_RATIOS1.ColorModel.ColorEnd = System.Drawing.Color.DarkRed
        Me.CHART_RATIOS1.ColorModel.ModelStyle = Infragistics.UltraChart.Shared.Styles.ColorModels.CustomLinear
        ColumnChartAppearance1.ColumnSpacing = 1
        Me.CHART_RATIOS1.ColumnChart = ColumnChartAppearance1
        Me.CHART_RATIOS1.Data.SwapRowsAndColumns = True
        Me.CHART_RATIOS1.Data.ZeroAligned = True
        Me.CHART_RATIOS1.DataSource = Me.AUX_CHART_RATIOSBindingSource
        Me.CHART_RATIOS1.Effects.Effects.Add(GradientEffect1)
        Me.CHART_RATIOS1.EmptyChartText = "Refresh data"
        Me.CHART_RATIOS1.Legend.Location = Infragistics.UltraChart.Shared.Styles.LegendLocation.Bottom
        Me.CHART_RATIOS1.Legend.SpanPercentage = 17
        Me.CHART_RATIOS1.Location = New System.Drawing.Point(394, 58)
        Me.CHART_RATIOS1.Name = "CHART_RATIOS1"
        Me.CHART_RATIOS1.Size = New System.Drawing.Size(742, 420)
        Me.CHART_RATIOS1.TabIndex = 122
        Me.CHART_RATIOS1.Tooltips.HighlightFillColor = System.Drawing.Color.DimGray
        Me.CHART_RATIOS1.Tooltips.HighlightOutlineColor = System.Drawing.Color.DarkGray
        '
        'AUX_CHART_RATIOSBindingSource
        '
        Me.AUX_CHART_RATIOSBindingSource.DataMember = "AUX_CHART_RATIOS"
        Me.AUX_CHART_RATIOSBindingSource.DataSource = Me.DsCharts
        '
        'DsCharts
        '
        Me.DsCharts.DataSetName = "DsCharts"
        Me.DsCharts.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'Btn_ReevaluateRatios
        '
        Appearance1.Image = My.Resources.Resources.GoldBars16
        Me.Btn_ReevaluateRatios.Appearance = Appearance1
        Me.Btn_ReevaluateRatios.Location = New System.Drawing.Point(270, 19)
        Me.Btn_ReevaluateRatios.Name = "Btn_ReevaluateRatios"
        Me.Btn_ReevaluateRatios.Size = New System.Drawing.Size(103, 23)
        Me.Btn_ReevaluateRatios.TabIndex = 121
        Me.Btn_ReevaluateRatios.Text = "Re-evaluate"
        '
        'Btn_ExportFormulaToExcel
        '
        Appearance3.Image = My.Resources.Resources.eb_Export
        Me.Btn_ExportFormulaToExcel.Appearance = Appearance3
        Me.Btn_ExportFormulaToExcel.Location = New System.Drawing.Point(235, 19)
        Me.Btn_ExportFormulaToExcel.Name = "Btn_ExportFormulaToExcel"
        Me.Btn_ExportFormulaToExcel.Size = New System.Drawing.Size(27, 23)
        Me.Btn_ExportFormulaToExcel.TabIndex = 120
        '
        'LIST_VIEW_FINANCIAL_RATIOS
        '
        Me.LIST_VIEW_FINANCIAL_RATIOS.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LIST_VIEW_FINANCIAL_RATIOS.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.LIST_VIEW_FINANCIAL_RATIOS.Location = New System.Drawing.Point(3, 58)
        Me.LIST_VIEW_FINANCIAL_RATIOS.Name = "LIST_VIEW_FINANCIAL_RATIOS"
        Me.LIST_VIEW_FINANCIAL_RATIOS.ScrollBarLook.ViewStyle = Infragistics.Win.UltraWinScrollBar.ScrollBarViewStyle.Office2007
        Me.LIST_VIEW_FINANCIAL_RATIOS.Size = New System.Drawing.Size(370, 420)
        Me.LIST_VIEW_FINANCIAL_RATIOS.TabIndex = 0
        Me.LIST_VIEW_FINANCIAL_RATIOS.View = Infragistics.Win.UltraWinListView.UltraListViewStyle.Details
        '
        'UltraTabPageControl6
        '
        Me.UltraTabPageControl6.Controls.Add(Me.TB_AUX_PLACEHOLDER_FOR_FORMULA)
        Me.UltraTabPageControl6.Controls.Add(Me.DGV_FINANCIAL_RATIOS_LIST)
        Me.UltraTabPageControl6.Controls.Add(Me.Btn_Formula_Assistant)
        Me.UltraTabPageControl6.Controls.Add(DESCRIPTIONLabel)
        Me.UltraTabPageControl6.Controls.Add(Me.TB_FINANCIAL_RATIO_DESCRIPTION)
        Me.UltraTabPageControl6.Controls.Add(FORMULALabel)
        Me.UltraTabPageControl6.Controls.Add(Me.TB_FORMULA)
        Me.UltraTabPageControl6.Controls.Add(Me.CMBO_DEC_PLACES)
        Me.UltraTabPageControl6.Controls.Add(Me.CMBO_DATA_TYPE)
        Me.UltraTabPageControl6.Controls.Add(Me.Btn_Save_Formulas)
        Me.UltraTabPageControl6.Controls.Add(Me.Btn_Delete_Field)
        Me.UltraTabPageControl6.Controls.Add(Me.Btn_Add_Formula)
        Me.UltraTabPageControl6.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl6.Name = "UltraTabPageControl6"
        Me.UltraTabPageControl6.Size = New System.Drawing.Size(1146, 488)
        '
        'TB_AUX_PLACEHOLDER_FOR_FORMULA
        '
        Me.UltraCalcManagerFinancialRatios.SetCalcSettings(Me.TB_AUX_PLACEHOLDER_FOR_FORMULA, New Infragistics.Win.UltraWinCalcManager.CalcSettings("auxcontrol", Nothing, Nothing, "Text", Infragistics.Win.UltraWinCalcManager.CalcErrorIconAlignment.Manual, Nothing))
        Me.TB_AUX_PLACEHOLDER_FOR_FORMULA.Location = New System.Drawing.Point(459, 5)
        Me.TB_AUX_PLACEHOLDER_FOR_FORMULA.Name = "TB_AUX_PLACEHOLDER_FOR_FORMULA"
        Me.TB_AUX_PLACEHOLDER_FOR_FORMULA.Size = New System.Drawing.Size(138, 21)
        Me.TB_AUX_PLACEHOLDER_FOR_FORMULA.TabIndex = 121
        Me.TB_AUX_PLACEHOLDER_FOR_FORMULA.Text = "Aux place holder for formula don't delete"
        UltraToolTipInfo14.ToolTipText = "test"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.TB_AUX_PLACEHOLDER_FOR_FORMULA, UltraToolTipInfo14)
        Me.TB_AUX_PLACEHOLDER_FOR_FORMULA.Visible = False
        '
        'DGV_FINANCIAL_RATIOS_LIST
        '
        Me.DGV_FINANCIAL_RATIOS_LIST.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DGV_FINANCIAL_RATIOS_LIST.CalcManager = Me.UltraCalcManagerFinancialRatios
        Me.DGV_FINANCIAL_RATIOS_LIST.DataSource = Me.FINANCIAL_FORMULASBindingSource
        Me.DGV_FINANCIAL_RATIOS_LIST.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn4.Header.VisiblePosition = 0
        UltraGridColumn4.Width = 84
        UltraGridColumn7.Header.VisiblePosition = 1
        UltraGridColumn7.Width = 78
        UltraGridColumn5.Header.VisiblePosition = 2
        UltraGridColumn5.Width = 115
        UltraGridColumn6.Header.VisiblePosition = 3
        UltraGridColumn6.Width = 92
        UltraGridColumn8.Header.VisiblePosition = 4
        UltraGridColumn8.Width = 76
        UltraGridColumn11.Header.VisiblePosition = 5
        UltraGridColumn11.Width = 92
        UltraGridBand7.Columns.AddRange(New Object() {UltraGridColumn4, UltraGridColumn7, UltraGridColumn5, UltraGridColumn6, UltraGridColumn8, UltraGridColumn11})
        Me.DGV_FINANCIAL_RATIOS_LIST.DisplayLayout.BandsSerializer.Add(UltraGridBand7)
        Me.DGV_FINANCIAL_RATIOS_LIST.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_FINANCIAL_RATIOS_LIST.Location = New System.Drawing.Point(12, 48)
        Me.DGV_FINANCIAL_RATIOS_LIST.Name = "DGV_FINANCIAL_RATIOS_LIST"
        Me.DGV_FINANCIAL_RATIOS_LIST.Size = New System.Drawing.Size(558, 430)
        Me.DGV_FINANCIAL_RATIOS_LIST.TabIndex = 2
        Me.DGV_FINANCIAL_RATIOS_LIST.Text = "Financial Ratios List"
        Me.DGV_FINANCIAL_RATIOS_LIST.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'UltraCalcManagerFinancialRatios
        '
        Me.UltraCalcManagerFinancialRatios.ContainingControl = Me
        '
        'TB_FORMULA
        '
        Me.TB_FORMULA.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltraCalcManagerFinancialRatios.SetCalcSettings(Me.TB_FORMULA, New Infragistics.Win.UltraWinCalcManager.CalcSettings("Formula Expression", Nothing, Nothing, "Text", Infragistics.Win.UltraWinCalcManager.CalcErrorIconAlignment.Manual, Nothing))
        Me.TB_FORMULA.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FINANCIAL_FORMULASBindingSource, "FORMULA_EXPRESSION", True))
        Me.TB_FORMULA.Location = New System.Drawing.Point(578, 50)
        Me.TB_FORMULA.Multiline = True
        Me.TB_FORMULA.Name = "TB_FORMULA"
        Me.TB_FORMULA.ShowOverflowIndicator = True
        Me.TB_FORMULA.Size = New System.Drawing.Size(558, 110)
        Me.TB_FORMULA.TabIndex = 113
        '
        'FINANCIAL_FORMULASBindingSource
        '
        Me.FINANCIAL_FORMULASBindingSource.DataMember = "FINANCIAL_FORMULAS"
        Me.FINANCIAL_FORMULASBindingSource.DataSource = Me.DsFormulas
        '
        'DsFormulas
        '
        Me.DsFormulas.DataSetName = "DsFormulas"
        Me.DsFormulas.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'Btn_Formula_Assistant
        '
        Me.Btn_Formula_Assistant.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance9.Image = My.Resources.Resources.eb_Report_Edit
        Me.Btn_Formula_Assistant.Appearance = Appearance9
        Me.Btn_Formula_Assistant.Location = New System.Drawing.Point(1015, 12)
        Me.Btn_Formula_Assistant.Name = "Btn_Formula_Assistant"
        Me.Btn_Formula_Assistant.Size = New System.Drawing.Size(121, 30)
        Me.Btn_Formula_Assistant.TabIndex = 116
        Me.Btn_Formula_Assistant.Text = "Formula Editor"
        '
        'TB_FINANCIAL_RATIO_DESCRIPTION
        '
        Me.TB_FINANCIAL_RATIO_DESCRIPTION.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_FINANCIAL_RATIO_DESCRIPTION.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FINANCIAL_FORMULASBindingSource, "DESCRIPTION", True))
        Me.TB_FINANCIAL_RATIO_DESCRIPTION.Location = New System.Drawing.Point(578, 220)
        Me.TB_FINANCIAL_RATIO_DESCRIPTION.Multiline = True
        Me.TB_FINANCIAL_RATIO_DESCRIPTION.Name = "TB_FINANCIAL_RATIO_DESCRIPTION"
        Me.TB_FINANCIAL_RATIO_DESCRIPTION.ShowOverflowIndicator = True
        Me.TB_FINANCIAL_RATIO_DESCRIPTION.Size = New System.Drawing.Size(558, 258)
        Me.TB_FINANCIAL_RATIO_DESCRIPTION.TabIndex = 115
        '
        'CMBO_DEC_PLACES
        '
        Me.CMBO_DEC_PLACES.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        ValueListItem10.DataValue = "0"
        ValueListItem10.DisplayText = "0"
        ValueListItem11.DataValue = "1"
        ValueListItem11.DisplayText = "1"
        ValueListItem12.DataValue = "2"
        ValueListItem12.DisplayText = "2"
        ValueListItem13.DataValue = "3"
        ValueListItem13.DisplayText = "3"
        ValueListItem14.DataValue = "4"
        ValueListItem14.DisplayText = "4"
        Me.CMBO_DEC_PLACES.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem10, ValueListItem11, ValueListItem12, ValueListItem13, ValueListItem14})
        Me.CMBO_DEC_PLACES.Location = New System.Drawing.Point(297, 203)
        Me.CMBO_DEC_PLACES.Name = "CMBO_DEC_PLACES"
        Me.CMBO_DEC_PLACES.Size = New System.Drawing.Size(144, 21)
        Me.CMBO_DEC_PLACES.TabIndex = 110
        '
        'CMBO_DATA_TYPE
        '
        Me.CMBO_DATA_TYPE.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        ValueListItem15.DataValue = "Percent"
        ValueListItem15.DisplayText = "Percent"
        ValueListItem16.DataValue = "Currency"
        ValueListItem16.DisplayText = "Currency"
        ValueListItem17.DataValue = "Decimal"
        ValueListItem17.DisplayText = "Decimal"
        ValueListItem18.DataValue = "Integer"
        ValueListItem18.DisplayText = "Integer"
        Me.CMBO_DATA_TYPE.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem15, ValueListItem16, ValueListItem17, ValueListItem18})
        Me.CMBO_DATA_TYPE.Location = New System.Drawing.Point(13, 203)
        Me.CMBO_DATA_TYPE.Name = "CMBO_DATA_TYPE"
        Me.CMBO_DATA_TYPE.Size = New System.Drawing.Size(144, 21)
        Me.CMBO_DATA_TYPE.TabIndex = 111
        '
        'Btn_Save_Formulas
        '
        Me.Btn_Save_Formulas.Location = New System.Drawing.Point(301, 19)
        Me.Btn_Save_Formulas.Name = "Btn_Save_Formulas"
        Me.Btn_Save_Formulas.Size = New System.Drawing.Size(139, 23)
        Me.Btn_Save_Formulas.TabIndex = 109
        Me.Btn_Save_Formulas.Text = "Save"
        '
        'Btn_Delete_Field
        '
        Me.Btn_Delete_Field.Location = New System.Drawing.Point(156, 19)
        Me.Btn_Delete_Field.Name = "Btn_Delete_Field"
        Me.Btn_Delete_Field.Size = New System.Drawing.Size(139, 23)
        Me.Btn_Delete_Field.TabIndex = 108
        Me.Btn_Delete_Field.Text = "Delete Field"
        '
        'Btn_Add_Formula
        '
        Me.Btn_Add_Formula.Location = New System.Drawing.Point(11, 19)
        Me.Btn_Add_Formula.Name = "Btn_Add_Formula"
        Me.Btn_Add_Formula.Size = New System.Drawing.Size(139, 23)
        Me.Btn_Add_Formula.TabIndex = 107
        Me.Btn_Add_Formula.Text = "Add Field/Formula"
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.DGV_TEMP_FOR_CHART_IS)
        Me.UltraTabPageControl4.Controls.Add(Me.DGV_TEMP_FOR_CHART_BAL_SHEET)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(1146, 488)
        '
        'DGV_TEMP_FOR_CHART_IS
        '
        Me.DGV_TEMP_FOR_CHART_IS.CalcManager = Me.UltraCalcManagerFinancialRatios
        Me.DGV_TEMP_FOR_CHART_IS.DataSource = Me.TEMP_FOR_CHART_INCOME_STMTBindingSource
        UltraGridColumn9.Header.VisiblePosition = 0
        UltraGridColumn510.Header.VisiblePosition = 1
        UltraGridColumn610.Header.VisiblePosition = 2
        UltraGridColumn710.Header.VisiblePosition = 3
        UltraGridColumn810.Header.VisiblePosition = 4
        UltraGridColumn910.Header.VisiblePosition = 5
        UltraGridColumn1010.Header.VisiblePosition = 6
        UltraGridColumn1110.Header.VisiblePosition = 7
        UltraGridColumn1210.Header.VisiblePosition = 8
        UltraGridColumn1310.Header.VisiblePosition = 9
        UltraGridColumn1410.Header.VisiblePosition = 10
        UltraGridColumn1510.Header.VisiblePosition = 11
        UltraGridColumn1610.Header.VisiblePosition = 12
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn9, UltraGridColumn510, UltraGridColumn610, UltraGridColumn710, UltraGridColumn810, UltraGridColumn910, UltraGridColumn1010, UltraGridColumn1110, UltraGridColumn1210, UltraGridColumn1310, UltraGridColumn1410, UltraGridColumn1510, UltraGridColumn1610})
        Me.DGV_TEMP_FOR_CHART_IS.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.DGV_TEMP_FOR_CHART_IS.Location = New System.Drawing.Point(450, 14)
        Me.DGV_TEMP_FOR_CHART_IS.Name = "DGV_TEMP_FOR_CHART_IS"
        Me.DGV_TEMP_FOR_CHART_IS.Size = New System.Drawing.Size(587, 103)
        Me.DGV_TEMP_FOR_CHART_IS.TabIndex = 4
        Me.DGV_TEMP_FOR_CHART_IS.Text = "Temp for Chart Income Stmt"
        Me.DGV_TEMP_FOR_CHART_IS.Visible = False
        '
        'TEMP_FOR_CHART_INCOME_STMTBindingSource
        '
        Me.TEMP_FOR_CHART_INCOME_STMTBindingSource.DataMember = "TEMP_FOR_CHART_INCOME_STMT"
        Me.TEMP_FOR_CHART_INCOME_STMTBindingSource.DataSource = Me.DsAccountBalances
        '
        'DsAccountBalances
        '
        Me.DsAccountBalances.DataSetName = "DsAccountBalances"
        Me.DsAccountBalances.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'DGV_TEMP_FOR_CHART_BAL_SHEET
        '
        Me.DGV_TEMP_FOR_CHART_BAL_SHEET.CalcManager = Me.UltraCalcManagerFinancialRatios
        Me.DGV_TEMP_FOR_CHART_BAL_SHEET.DataSource = Me.TEMP_FOR_CHART_BAL_SHEETBindingSource
        UltraGridColumn17.Header.VisiblePosition = 0
        UltraGridColumn510_1.Header.VisiblePosition = 1
        UltraGridColumn610_1.Header.VisiblePosition = 2
        UltraGridColumn710_1.Header.VisiblePosition = 3
        UltraGridColumn810_1.Header.VisiblePosition = 4
        UltraGridColumn910_1.Header.VisiblePosition = 5
        UltraGridColumn1010_1.Header.VisiblePosition = 6
        UltraGridColumn1110_1.Header.VisiblePosition = 7
        UltraGridColumn1210_1.Header.VisiblePosition = 8
        UltraGridColumn1310_1.Header.VisiblePosition = 9
        UltraGridColumn1410_1.Header.VisiblePosition = 10
        UltraGridColumn1510_1.Header.VisiblePosition = 11
        UltraGridColumn1610_1.Header.VisiblePosition = 12
        UltraGridBand2.Columns.AddRange(New Object() {UltraGridColumn17, UltraGridColumn510_1, UltraGridColumn610_1, UltraGridColumn710_1, UltraGridColumn810_1, UltraGridColumn910_1, UltraGridColumn1010_1, UltraGridColumn1110_1, UltraGridColumn1210_1, UltraGridColumn1310_1, UltraGridColumn1410_1, UltraGridColumn1510_1, UltraGridColumn1610_1})
        Me.DGV_TEMP_FOR_CHART_BAL_SHEET.DisplayLayout.BandsSerializer.Add(UltraGridBand2)
        Me.DGV_TEMP_FOR_CHART_BAL_SHEET.Location = New System.Drawing.Point(13, 14)
        Me.DGV_TEMP_FOR_CHART_BAL_SHEET.Name = "DGV_TEMP_FOR_CHART_BAL_SHEET"
        Me.DGV_TEMP_FOR_CHART_BAL_SHEET.Size = New System.Drawing.Size(419, 103)
        Me.DGV_TEMP_FOR_CHART_BAL_SHEET.TabIndex = 3
        Me.DGV_TEMP_FOR_CHART_BAL_SHEET.Text = "Temp for Chart Bal Sheet"
        Me.DGV_TEMP_FOR_CHART_BAL_SHEET.Visible = False
        '
        'TEMP_FOR_CHART_BAL_SHEETBindingSource
        '
        Me.TEMP_FOR_CHART_BAL_SHEETBindingSource.DataMember = "TEMP_FOR_CHART_BAL_SHEET"
        Me.TEMP_FOR_CHART_BAL_SHEETBindingSource.DataSource = Me.DsAccountBalances
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.DGV_REPORTS_DEFINITIONS_HIDDEN)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(1146, 488)
        '
        'DGV_REPORTS_DEFINITIONS_HIDDEN
        '
        Me.DGV_REPORTS_DEFINITIONS_HIDDEN.CalcManager = Me.UltraCalcManagerFinancialRatios
        Me.DGV_REPORTS_DEFINITIONS_HIDDEN.DataSource = Me.REPORTBindingSource
        Me.DGV_REPORTS_DEFINITIONS_HIDDEN.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn11_1.Header.VisiblePosition = 0
        UltraGridColumn11_1.Width = 120
        UltraGridColumn12.Header.VisiblePosition = 1
        UltraGridColumn12.Width = 117
        UltraGridColumn13.Header.VisiblePosition = 2
        UltraGridColumn13.Width = 121
        UltraGridColumn14.Header.VisiblePosition = 3
        UltraGridColumn14.Width = 117
        UltraGridColumn15.Header.VisiblePosition = 4
        UltraGridColumn15.Width = 236
        UltraGridColumn16.Header.VisiblePosition = 5
        UltraGridColumn16.Width = 260
        UltraGridColumn17_1.Header.VisiblePosition = 6
        UltraGridColumn17_1.Width = 135
        UltraGridColumn18.Header.VisiblePosition = 7
        UltraGridBand3.Columns.AddRange(New Object() {UltraGridColumn11_1, UltraGridColumn12, UltraGridColumn13, UltraGridColumn14, UltraGridColumn15, UltraGridColumn16, UltraGridColumn17_1, UltraGridColumn18})
        UltraGridColumn19.Header.VisiblePosition = 0
        UltraGridColumn19.Width = 151
        UltraGridColumn20.Header.VisiblePosition = 1
        UltraGridColumn20.Width = 149
        UltraGridColumn21.Header.VisiblePosition = 2
        UltraGridColumn21.Width = 209
        UltraGridColumn22.Header.VisiblePosition = 3
        UltraGridColumn22.Width = 149
        UltraGridColumn23.Header.VisiblePosition = 4
        UltraGridColumn23.Width = 151
        UltraGridColumn24.Header.VisiblePosition = 5
        UltraGridColumn24.Width = 278
        UltraGridBand4.Columns.AddRange(New Object() {UltraGridColumn19, UltraGridColumn20, UltraGridColumn21, UltraGridColumn22, UltraGridColumn23, UltraGridColumn24})
        Me.DGV_REPORTS_DEFINITIONS_HIDDEN.DisplayLayout.BandsSerializer.Add(UltraGridBand3)
        Me.DGV_REPORTS_DEFINITIONS_HIDDEN.DisplayLayout.BandsSerializer.Add(UltraGridBand4)
        Me.DGV_REPORTS_DEFINITIONS_HIDDEN.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_REPORTS_DEFINITIONS_HIDDEN.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_REPORTS_DEFINITIONS_HIDDEN.Location = New System.Drawing.Point(0, 0)
        Me.DGV_REPORTS_DEFINITIONS_HIDDEN.Name = "DGV_REPORTS_DEFINITIONS_HIDDEN"
        Me.DGV_REPORTS_DEFINITIONS_HIDDEN.Size = New System.Drawing.Size(1146, 488)
        Me.DGV_REPORTS_DEFINITIONS_HIDDEN.TabIndex = 0
        Me.DGV_REPORTS_DEFINITIONS_HIDDEN.Text = "Report Definitions"
        '
        'REPORTBindingSource
        '
        Me.REPORTBindingSource.DataMember = "REPORT"
        Me.REPORTBindingSource.DataSource = Me.DsReports
        '
        'DsReports
        '
        Me.DsReports.DataSetName = "DsReports"
        Me.DsReports.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'UltraTabPageControl5
        '
        Me.UltraTabPageControl5.Controls.Add(Me.TreeEntitySites)
        Me.UltraTabPageControl5.Controls.Add(Me.Btn_Refresh_CHART_INCOME_STMT)
        Me.UltraTabPageControl5.Controls.Add(Me.LBL_SHOW_ALL_COLS)
        Me.UltraTabPageControl5.Controls.Add(Me.PanelDatabase)
        Me.UltraTabPageControl5.Controls.Add(Me.PanelCutOff)
        Me.UltraTabPageControl5.Controls.Add(Me.PanelDisplay)
        Me.UltraTabPageControl5.Controls.Add(Me.PanelBudget)
        Me.UltraTabPageControl5.Controls.Add(Me.PanelYearCurrEnity)
        Me.UltraTabPageControl5.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabPageControl5.Name = "UltraTabPageControl5"
        Me.UltraTabPageControl5.Size = New System.Drawing.Size(1146, 488)
        '
        'TreeEntitySites
        '
        Me.TreeEntitySites.Location = New System.Drawing.Point(178, 145)
        Me.TreeEntitySites.Name = "TreeEntitySites"
        Me.TreeEntitySites.NodeConnectorStyle = Infragistics.Win.UltraWinTree.NodeConnectorStyle.Solid
        Override2.AllowCopy = Infragistics.Win.DefaultableBoolean.[False]
        Override2.AllowCut = Infragistics.Win.DefaultableBoolean.[False]
        Override2.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Override2.AllowPaste = Infragistics.Win.DefaultableBoolean.[False]
        Override2.HotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Override2.NodeStyle = Infragistics.Win.UltraWinTree.NodeStyle.Standard
        Override2.ShowExpansionIndicator = Infragistics.Win.UltraWinTree.ShowExpansionIndicator.CheckOnExpand
        Me.TreeEntitySites.Override = Override2
        Me.TreeEntitySites.ShowRootLines = False
        Me.TreeEntitySites.Size = New System.Drawing.Size(172, 279)
        Me.TreeEntitySites.TabIndex = 141
        Me.TreeEntitySites.Visible = False
        '
        'Btn_Refresh_CHART_INCOME_STMT
        '
        Me.Btn_Refresh_CHART_INCOME_STMT.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance25.Image = My.Resources.Resources.Chart
        Me.Btn_Refresh_CHART_INCOME_STMT.Appearance = Appearance25
        Me.Btn_Refresh_CHART_INCOME_STMT.Location = New System.Drawing.Point(1034, 12)
        Me.Btn_Refresh_CHART_INCOME_STMT.Name = "Btn_Refresh_CHART_INCOME_STMT"
        Me.Btn_Refresh_CHART_INCOME_STMT.Size = New System.Drawing.Size(102, 23)
        Me.Btn_Refresh_CHART_INCOME_STMT.TabIndex = 137
        Me.Btn_Refresh_CHART_INCOME_STMT.Text = "Refresh chart"
        Me.Btn_Refresh_CHART_INCOME_STMT.Visible = False
        '
        'LBL_SHOW_ALL_COLS
        '
        Me.LBL_SHOW_ALL_COLS.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LBL_SHOW_ALL_COLS.AutoSize = True
        Me.LBL_SHOW_ALL_COLS.Location = New System.Drawing.Point(505, 119)
        Me.LBL_SHOW_ALL_COLS.Name = "LBL_SHOW_ALL_COLS"
        Me.LBL_SHOW_ALL_COLS.Size = New System.Drawing.Size(10, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LBL_SHOW_ALL_COLS, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LBL_SHOW_ALL_COLS.TabIndex = 136
        Me.LBL_SHOW_ALL_COLS.Text = "."
        '
        'PanelDatabase
        '
        Appearance2.AlphaLevel = CType(255, Short)
        Appearance2.BackColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(84, Byte), Integer), CType(CType(94, Byte), Integer))
        Appearance2.BorderAlpha = Infragistics.Win.Alpha.UseAlphaLevel
        Appearance2.ForeColor = System.Drawing.Color.White
        Appearance2.ForegroundAlpha = Infragistics.Win.Alpha.Transparent
        Me.PanelDatabase.Appearance = Appearance2
        '
        'PanelDatabase.ClientArea
        '
        Me.PanelDatabase.ClientArea.Controls.Add(Me.CMBO_DATABASES)
        Me.PanelDatabase.ClientArea.Controls.Add(Me.UltraProgressBar1)
        Me.PanelDatabase.ClientArea.Controls.Add(Me.LBL_NOW_DOING)
        Me.PanelDatabase.Location = New System.Drawing.Point(1454, 56)
        Me.PanelDatabase.Name = "PanelDatabase"
        Me.PanelDatabase.Size = New System.Drawing.Size(125, 73)
        Me.PanelDatabase.TabIndex = 2
        Me.PanelDatabase.UseAppStyling = False
        '
        'CMBO_DATABASES
        '
        Me.CMBO_DATABASES.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CMBO_DATABASES.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.CMBO_DATABASES.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMBO_DATABASES.Location = New System.Drawing.Point(7, 12)
        Me.CMBO_DATABASES.Name = "CMBO_DATABASES"
        Me.CMBO_DATABASES.Size = New System.Drawing.Size(110, 26)
        Me.CMBO_DATABASES.TabIndex = 137
        '
        'UltraProgressBar1
        '
        Me.UltraProgressBar1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltraProgressBar1.Location = New System.Drawing.Point(7, 45)
        Me.UltraProgressBar1.Name = "UltraProgressBar1"
        Me.UltraProgressBar1.Size = New System.Drawing.Size(110, 18)
        Me.UltraProgressBar1.TabIndex = 15
        Me.UltraProgressBar1.Text = "[Formatted]"
        Me.UltraProgressBar1.Visible = False
        '
        'LBL_NOW_DOING
        '
        Me.LBL_NOW_DOING.AutoSize = True
        Me.LBL_NOW_DOING.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_NOW_DOING.ForeColor = System.Drawing.Color.DarkBlue
        Me.LBL_NOW_DOING.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LBL_NOW_DOING.Location = New System.Drawing.Point(14, 48)
        Me.LBL_NOW_DOING.Name = "LBL_NOW_DOING"
        Me.LBL_NOW_DOING.Size = New System.Drawing.Size(10, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LBL_NOW_DOING, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LBL_NOW_DOING.TabIndex = 25
        Me.LBL_NOW_DOING.Text = "."
        Me.LBL_NOW_DOING.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PanelCutOff
        '
        Appearance6.AlphaLevel = CType(255, Short)
        Appearance6.BackColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(84, Byte), Integer), CType(CType(94, Byte), Integer))
        Appearance6.BorderAlpha = Infragistics.Win.Alpha.UseAlphaLevel
        Appearance6.ForeColor = System.Drawing.Color.White
        Appearance6.ForegroundAlpha = Infragistics.Win.Alpha.Transparent
        Me.PanelCutOff.Appearance = Appearance6
        '
        'PanelCutOff.ClientArea
        '
        Me.PanelCutOff.ClientArea.Controls.Add(Me.OP_PERIODS)
        Me.PanelCutOff.ClientArea.Controls.Add(Me.CMBO_CURRENT_MONTH)
        Me.PanelCutOff.Location = New System.Drawing.Point(-317, 56)
        Me.PanelCutOff.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelCutOff.Name = "PanelCutOff"
        Me.PanelCutOff.Size = New System.Drawing.Size(201, 73)
        Me.PanelCutOff.TabIndex = 2
        Me.PanelCutOff.UseAppStyling = False
        '
        'OP_PERIODS
        '
        Appearance7.BorderAlpha = Infragistics.Win.Alpha.UseAlphaLevel
        Appearance7.ForeColor = System.Drawing.Color.White
        Me.OP_PERIODS.Appearance = Appearance7
        Me.OP_PERIODS.BackColor = System.Drawing.Color.Transparent
        Me.OP_PERIODS.BackColorInternal = System.Drawing.Color.Transparent
        Me.OP_PERIODS.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.OP_PERIODS.CheckedIndex = My.MySettings.Default.SelectedPeriod
        Me.OP_PERIODS.DataBindings.Add(New System.Windows.Forms.Binding("CheckedIndex", My.MySettings.Default, "SelectedPeriod", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.OP_PERIODS.ItemOrigin = New System.Drawing.Point(2, 2)
        ValueListItem1.DataValue = "12 Months"
        ValueListItem1.DisplayText = "12 Months"
        ValueListItem2.DataValue = "Last 3 Months"
        ValueListItem2.DisplayText = "Last 3 Months"
        ValueListItem3.DataValue = "Select Month"
        ValueListItem3.DisplayText = "Select Cut-off"
        Me.OP_PERIODS.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3})
        Me.OP_PERIODS.ItemSpacingVertical = 4
        Me.OP_PERIODS.Location = New System.Drawing.Point(3, 3)
        Me.OP_PERIODS.Name = "OP_PERIODS"
        Me.OP_PERIODS.Size = New System.Drawing.Size(107, 67)
        Me.OP_PERIODS.TabIndex = 135
        Me.OP_PERIODS.Text = "12 Months"
        UltraToolTipInfo1.ToolTipTextFormatted = "Export to Excel will not be available when selecting <span style=""color:Red; font" & _
    "-weight:bold; text-decoration:underline;"">Last 3 Months</span><br/>"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.OP_PERIODS, UltraToolTipInfo1)
        Me.OP_PERIODS.UseAppStyling = False
        '
        'CMBO_CURRENT_MONTH
        '
        Me.CMBO_CURRENT_MONTH.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Standard
        Me.CMBO_CURRENT_MONTH.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.CMBO_CURRENT_MONTH.Location = New System.Drawing.Point(112, 46)
        Me.CMBO_CURRENT_MONTH.Name = "CMBO_CURRENT_MONTH"
        Me.CMBO_CURRENT_MONTH.ShowOverflowIndicator = True
        Me.CMBO_CURRENT_MONTH.Size = New System.Drawing.Size(83, 21)
        Me.CMBO_CURRENT_MONTH.TabIndex = 7
        UltraToolTipInfo2.ToolTipTextFormatted = "Income Statement <span style=""color:Maroon; font-weight:bold; text-decoration:un" & _
    "derline;"">YTD</span> will be recalculated up to the selected Cut-off month"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.CMBO_CURRENT_MONTH, UltraToolTipInfo2)
        '
        'PanelDisplay
        '
        Appearance8.AlphaLevel = CType(255, Short)
        Appearance8.BackColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(84, Byte), Integer), CType(CType(94, Byte), Integer))
        Appearance8.BorderAlpha = Infragistics.Win.Alpha.UseAlphaLevel
        Appearance8.ForeColor = System.Drawing.Color.White
        Appearance8.ForegroundAlpha = Infragistics.Win.Alpha.Transparent
        Me.PanelDisplay.Appearance = Appearance8
        Me.PanelDisplay.BorderStyle = Infragistics.Win.UIElementBorderStyle.SolidBackground
        '
        'PanelDisplay.ClientArea
        '
        Me.PanelDisplay.ClientArea.Controls.Add(Me.CHK_SHOW_CHARTS)
        Me.PanelDisplay.ClientArea.Controls.Add(Me.CHK_SHOW_PREV_YEAR)
        Me.PanelDisplay.ClientArea.Controls.Add(Me.CHK_SHOW_VERTICAL_ANALYSIS)
        Me.PanelDisplay.ClientArea.Controls.Add(Me.CHK_SHOW_CONSOLIDATION)
        Me.PanelDisplay.ClientArea.Controls.Add(Me.UltraLabel1)
        Me.PanelDisplay.ClientArea.Controls.Add(Me.CHK_ACC_WITH_ACTIVITY_ONLY)
        Me.PanelDisplay.ClientArea.Controls.Add(Me.CMBO_DIVISOR)
        Me.PanelDisplay.ClientArea.Controls.Add(Me.Btn_Increase_Dec_Places)
        Me.PanelDisplay.ClientArea.Controls.Add(Me.Btn_Decrease_Dec_Places)
        Me.PanelDisplay.ClientArea.Controls.Add(Me.CHK_SHOW_GRID_LINES)
        Me.PanelDisplay.Location = New System.Drawing.Point(244, 44)
        Me.PanelDisplay.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelDisplay.Name = "PanelDisplay"
        Me.PanelDisplay.Size = New System.Drawing.Size(290, 73)
        Me.PanelDisplay.TabIndex = 2
        Me.PanelDisplay.UseAppStyling = False
        '
        'CHK_SHOW_CHARTS
        '
        Appearance15.ForeColor = System.Drawing.Color.White
        Me.CHK_SHOW_CHARTS.Appearance = Appearance15
        Me.CHK_SHOW_CHARTS.AutoSize = True
        Me.CHK_SHOW_CHARTS.Checked = My.MySettings.Default.FbShowCharts
        Me.CHK_SHOW_CHARTS.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CHK_SHOW_CHARTS.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "FbShowCharts", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CHK_SHOW_CHARTS.Location = New System.Drawing.Point(184, 24)
        Me.CHK_SHOW_CHARTS.Name = "CHK_SHOW_CHARTS"
        Me.CHK_SHOW_CHARTS.Size = New System.Drawing.Size(86, 17)
        Me.CHK_SHOW_CHARTS.TabIndex = 138
        Me.CHK_SHOW_CHARTS.Text = "Show Charts"
        UltraToolTipInfo3.ToolTipTextFormatted = "Consolidates the selected database with other ones"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.CHK_SHOW_CHARTS, UltraToolTipInfo3)
        Me.CHK_SHOW_CHARTS.UseAppStyling = False
        '
        'CHK_SHOW_PREV_YEAR
        '
        Appearance4.BorderAlpha = Infragistics.Win.Alpha.UseAlphaLevel
        Appearance4.ForeColor = System.Drawing.Color.White
        Me.CHK_SHOW_PREV_YEAR.Appearance = Appearance4
        Me.CHK_SHOW_PREV_YEAR.AutoSize = True
        Me.CHK_SHOW_PREV_YEAR.Checked = My.MySettings.Default.ShowPrevYear
        Me.CHK_SHOW_PREV_YEAR.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "ShowPrevYear", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CHK_SHOW_PREV_YEAR.Location = New System.Drawing.Point(91, 26)
        Me.CHK_SHOW_PREV_YEAR.Name = "CHK_SHOW_PREV_YEAR"
        Me.CHK_SHOW_PREV_YEAR.Size = New System.Drawing.Size(71, 17)
        Me.CHK_SHOW_PREV_YEAR.TabIndex = 137
        Me.CHK_SHOW_PREV_YEAR.Text = "Prev Year"
        UltraToolTipInfo4.ToolTipTextFormatted = "Shows the values for the previous accounting year"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.CHK_SHOW_PREV_YEAR, UltraToolTipInfo4)
        Me.CHK_SHOW_PREV_YEAR.UseAppStyling = False
        '
        'CHK_SHOW_VERTICAL_ANALYSIS
        '
        Appearance5.BorderAlpha = Infragistics.Win.Alpha.UseAlphaLevel
        Appearance5.ForeColor = System.Drawing.Color.White
        Me.CHK_SHOW_VERTICAL_ANALYSIS.Appearance = Appearance5
        Me.CHK_SHOW_VERTICAL_ANALYSIS.AutoSize = True
        Me.CHK_SHOW_VERTICAL_ANALYSIS.Checked = My.MySettings.Default.ShowVarianceAnalysis
        Me.CHK_SHOW_VERTICAL_ANALYSIS.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "ShowVarianceAnalysis", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CHK_SHOW_VERTICAL_ANALYSIS.Location = New System.Drawing.Point(184, 3)
        Me.CHK_SHOW_VERTICAL_ANALYSIS.Name = "CHK_SHOW_VERTICAL_ANALYSIS"
        Me.CHK_SHOW_VERTICAL_ANALYSIS.Size = New System.Drawing.Size(104, 17)
        Me.CHK_SHOW_VERTICAL_ANALYSIS.TabIndex = 122
        Me.CHK_SHOW_VERTICAL_ANALYSIS.Text = "Vertical Analysis"
        UltraToolTipInfo5.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo5.ToolTipTextFormatted")
        Me.UltraToolTipManager1.SetUltraToolTip(Me.CHK_SHOW_VERTICAL_ANALYSIS, UltraToolTipInfo5)
        Me.CHK_SHOW_VERTICAL_ANALYSIS.UseAppStyling = False
        '
        'CHK_SHOW_CONSOLIDATION
        '
        Appearance30.ForeColor = System.Drawing.Color.White
        Me.CHK_SHOW_CONSOLIDATION.Appearance = Appearance30
        Me.CHK_SHOW_CONSOLIDATION.AutoSize = True
        Me.CHK_SHOW_CONSOLIDATION.Checked = My.MySettings.Default.ShowConsolidation
        Me.CHK_SHOW_CONSOLIDATION.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "ShowConsolidation", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CHK_SHOW_CONSOLIDATION.Location = New System.Drawing.Point(197, 48)
        Me.CHK_SHOW_CONSOLIDATION.Name = "CHK_SHOW_CONSOLIDATION"
        Me.CHK_SHOW_CONSOLIDATION.Size = New System.Drawing.Size(90, 17)
        Me.CHK_SHOW_CONSOLIDATION.TabIndex = 136
        Me.CHK_SHOW_CONSOLIDATION.Text = "Consolidation"
        UltraToolTipInfo6.ToolTipTextFormatted = "Consolidates the selected database with other ones"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.CHK_SHOW_CONSOLIDATION, UltraToolTipInfo6)
        Me.CHK_SHOW_CONSOLIDATION.UseAppStyling = False
        Me.CHK_SHOW_CONSOLIDATION.Visible = False
        '
        'UltraLabel1
        '
        Appearance17.ForeColor = System.Drawing.Color.White
        Appearance17.TextHAlignAsString = "Right"
        Appearance17.TextVAlignAsString = "Middle"
        Me.UltraLabel1.Appearance = Appearance17
        Me.UltraLabel1.AutoSize = True
        Me.UltraLabel1.Location = New System.Drawing.Point(4, 52)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(42, 14)
        Me.UltraLabel1.TabIndex = 135
        Me.UltraLabel1.Text = "Divisor:"
        Me.UltraLabel1.UseAppStyling = False
        '
        'CHK_ACC_WITH_ACTIVITY_ONLY
        '
        Appearance24.ForeColor = System.Drawing.Color.White
        Me.CHK_ACC_WITH_ACTIVITY_ONLY.Appearance = Appearance24
        Me.CHK_ACC_WITH_ACTIVITY_ONLY.AutoSize = True
        Me.CHK_ACC_WITH_ACTIVITY_ONLY.Checked = My.MySettings.Default.ShowAcccountWithActOnly
        Me.CHK_ACC_WITH_ACTIVITY_ONLY.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "ShowAcccountWithActOnly", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CHK_ACC_WITH_ACTIVITY_ONLY.Location = New System.Drawing.Point(6, 3)
        Me.CHK_ACC_WITH_ACTIVITY_ONLY.Name = "CHK_ACC_WITH_ACTIVITY_ONLY"
        Me.CHK_ACC_WITH_ACTIVITY_ONLY.Size = New System.Drawing.Size(156, 17)
        Me.CHK_ACC_WITH_ACTIVITY_ONLY.TabIndex = 8
        Me.CHK_ACC_WITH_ACTIVITY_ONLY.Text = "Accounts with Activity Only"
        UltraToolTipInfo12.ToolTipTextFormatted = "This feature in NOT available when showing Budgets."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.CHK_ACC_WITH_ACTIVITY_ONLY, UltraToolTipInfo12)
        Me.CHK_ACC_WITH_ACTIVITY_ONLY.UseAppStyling = False
        '
        'CMBO_DIVISOR
        '
        Me.CMBO_DIVISOR.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "Divisor", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CMBO_DIVISOR.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Standard
        Me.CMBO_DIVISOR.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        ValueListItem4.DataValue = "1"
        ValueListItem4.DisplayText = "None"
        ValueListItem5.DataValue = "10"
        ValueListItem5.DisplayText = "x10"
        ValueListItem6.DataValue = "100"
        ValueListItem6.DisplayText = "x100"
        ValueListItem7.DataValue = "1000"
        ValueListItem7.DisplayText = "x1000"
        Me.CMBO_DIVISOR.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem4, ValueListItem5, ValueListItem6, ValueListItem7})
        Me.CMBO_DIVISOR.Location = New System.Drawing.Point(54, 49)
        Me.CMBO_DIVISOR.Name = "CMBO_DIVISOR"
        Me.CMBO_DIVISOR.Size = New System.Drawing.Size(75, 21)
        Me.CMBO_DIVISOR.TabIndex = 10
        Me.CMBO_DIVISOR.Text = My.MySettings.Default.Divisor
        '
        'Btn_Increase_Dec_Places
        '
        Appearance29.Image = My.Resources.Resources.eb_increasedecimal
        Appearance29.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance29.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.Btn_Increase_Dec_Places.Appearance = Appearance29
        Me.Btn_Increase_Dec_Places.Location = New System.Drawing.Point(158, 49)
        Me.Btn_Increase_Dec_Places.Name = "Btn_Increase_Dec_Places"
        Me.Btn_Increase_Dec_Places.Size = New System.Drawing.Size(21, 21)
        Me.Btn_Increase_Dec_Places.TabIndex = 134
        Me.Btn_Increase_Dec_Places.Text = "."
        UltraToolTipInfo13.ToolTipText = "Increase Decimal Places"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.Btn_Increase_Dec_Places, UltraToolTipInfo13)
        '
        'Btn_Decrease_Dec_Places
        '
        Appearance31.Image = My.Resources.Resources.eb_decreasedecimal1
        Appearance31.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance31.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.Btn_Decrease_Dec_Places.Appearance = Appearance31
        Me.Btn_Decrease_Dec_Places.Location = New System.Drawing.Point(133, 49)
        Me.Btn_Decrease_Dec_Places.Name = "Btn_Decrease_Dec_Places"
        Me.Btn_Decrease_Dec_Places.Size = New System.Drawing.Size(21, 21)
        Me.Btn_Decrease_Dec_Places.TabIndex = 133
        Me.Btn_Decrease_Dec_Places.Text = "."
        UltraToolTipInfo7.ToolTipText = "Decrease Decimal Places"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.Btn_Decrease_Dec_Places, UltraToolTipInfo7)
        '
        'CHK_SHOW_GRID_LINES
        '
        Appearance16.ForeColor = System.Drawing.Color.White
        Me.CHK_SHOW_GRID_LINES.Appearance = Appearance16
        Me.CHK_SHOW_GRID_LINES.AutoSize = True
        Me.CHK_SHOW_GRID_LINES.Checked = My.MySettings.Default.ShowGridLines
        Me.CHK_SHOW_GRID_LINES.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CHK_SHOW_GRID_LINES.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "ShowGridLines", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CHK_SHOW_GRID_LINES.Location = New System.Drawing.Point(6, 27)
        Me.CHK_SHOW_GRID_LINES.Name = "CHK_SHOW_GRID_LINES"
        Me.CHK_SHOW_GRID_LINES.Size = New System.Drawing.Size(73, 17)
        Me.CHK_SHOW_GRID_LINES.TabIndex = 9
        Me.CHK_SHOW_GRID_LINES.Text = "Grid Lines"
        UltraToolTipInfo8.ToolTipTextFormatted = "Shows grid lines similar to an Excel spreadsheet"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.CHK_SHOW_GRID_LINES, UltraToolTipInfo8)
        Me.CHK_SHOW_GRID_LINES.UseAppStyling = False
        '
        'PanelBudget
        '
        Appearance19.AlphaLevel = CType(255, Short)
        Appearance19.BackColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(84, Byte), Integer), CType(CType(94, Byte), Integer))
        Appearance19.BorderAlpha = Infragistics.Win.Alpha.UseAlphaLevel
        Appearance19.ForeColor = System.Drawing.Color.White
        Appearance19.ForegroundAlpha = Infragistics.Win.Alpha.Transparent
        Me.PanelBudget.Appearance = Appearance19
        '
        'PanelBudget.ClientArea
        '
        Me.PanelBudget.ClientArea.Controls.Add(Me.CMBO_BUDGET)
        Me.PanelBudget.ClientArea.Controls.Add(Me.CHK_SHOW_BUDGET)
        Me.PanelBudget.Location = New System.Drawing.Point(402, 135)
        Me.PanelBudget.Name = "PanelBudget"
        Me.PanelBudget.Size = New System.Drawing.Size(129, 73)
        Me.PanelBudget.TabIndex = 1
        Me.PanelBudget.UseAppStyling = False
        '
        'CMBO_BUDGET
        '
        Me.CMBO_BUDGET.CalcManager = Me.UltraCalcManagerFinancialRatios
        Me.CMBO_BUDGET.DataSource = Me.BUDGET_TYPE_CODESBindingSource
        Me.CMBO_BUDGET.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UltraGridColumn31.Header.Caption = "Type"
        UltraGridColumn31.Header.VisiblePosition = 0
        UltraGridColumn31.MaxWidth = 100
        UltraGridColumn31.MinWidth = 100
        UltraGridColumn31.Width = 100
        UltraGridColumn32.Header.Caption = "Code"
        UltraGridColumn32.Header.VisiblePosition = 1
        UltraGridColumn32.MinWidth = 100
        UltraGridColumn32.Width = 100
        UltraGridColumn33.Header.VisiblePosition = 2
        UltraGridColumn33.Hidden = True
        UltraGridColumn33.Width = 51
        UltraGridBand5.Columns.AddRange(New Object() {UltraGridColumn31, UltraGridColumn32, UltraGridColumn33})
        Me.CMBO_BUDGET.DisplayLayout.BandsSerializer.Add(UltraGridBand5)
        Me.CMBO_BUDGET.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsVista
        Me.CMBO_BUDGET.DisplayMember = "BUDGET_AND_CODE"
        Me.CMBO_BUDGET.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.CMBO_BUDGET.DropDownWidth = 220
        Me.CMBO_BUDGET.Enabled = False
        Me.CMBO_BUDGET.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMBO_BUDGET.Location = New System.Drawing.Point(8, 37)
        Me.CMBO_BUDGET.Name = "CMBO_BUDGET"
        Me.CMBO_BUDGET.Size = New System.Drawing.Size(114, 22)
        Me.CMBO_BUDGET.TabIndex = 6
        UltraToolTipInfo9.ToolTipTextFormatted = "Budgets are not available for the <span style=""color:Red; font-weight:bold; text" & _
    "-decoration:underline;"">Trial Balance</span>"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.CMBO_BUDGET, UltraToolTipInfo9)
        Me.CMBO_BUDGET.ValueMember = "budget_type"
        '
        'BUDGET_TYPE_CODESBindingSource
        '
        Me.BUDGET_TYPE_CODESBindingSource.DataMember = "BUDGET_TYPE_CODES"
        Me.BUDGET_TYPE_CODESBindingSource.DataSource = Me.DsCombos
        '
        'DsCombos
        '
        Me.DsCombos.DataSetName = "DsCombos"
        Me.DsCombos.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'CHK_SHOW_BUDGET
        '
        Appearance10.BorderAlpha = Infragistics.Win.Alpha.UseAlphaLevel
        Appearance10.ForeColor = System.Drawing.Color.White
        Me.CHK_SHOW_BUDGET.Appearance = Appearance10
        Me.CHK_SHOW_BUDGET.AutoSize = True
        Me.CHK_SHOW_BUDGET.Checked = My.MySettings.Default.ShowBudgets
        Me.CHK_SHOW_BUDGET.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "ShowBudgets", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CHK_SHOW_BUDGET.Location = New System.Drawing.Point(8, 14)
        Me.CHK_SHOW_BUDGET.Name = "CHK_SHOW_BUDGET"
        Me.CHK_SHOW_BUDGET.Size = New System.Drawing.Size(94, 17)
        Me.CHK_SHOW_BUDGET.TabIndex = 121
        Me.CHK_SHOW_BUDGET.Text = "Show Budgets"
        UltraToolTipInfo10.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo12.ToolTipTextFormatted")
        Me.UltraToolTipManager1.SetUltraToolTip(Me.CHK_SHOW_BUDGET, UltraToolTipInfo10)
        Me.CHK_SHOW_BUDGET.UseAppStyling = False
        '
        'PanelYearCurrEnity
        '
        Appearance13.AlphaLevel = CType(255, Short)
        Appearance13.BackColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(84, Byte), Integer), CType(CType(94, Byte), Integer))
        Appearance13.BorderAlpha = Infragistics.Win.Alpha.UseAlphaLevel
        Appearance13.ForeColor = System.Drawing.Color.White
        Me.PanelYearCurrEnity.Appearance = Appearance13
        Me.PanelYearCurrEnity.BorderStyle = Infragistics.Win.UIElementBorderStyle.SolidBackground
        '
        'PanelYearCurrEnity.ClientArea
        '
        Me.PanelYearCurrEnity.ClientArea.Controls.Add(Me.LblEntityOrSites)
        Me.PanelYearCurrEnity.ClientArea.Controls.Add(Me.UltraLabel3)
        Me.PanelYearCurrEnity.ClientArea.Controls.Add(Me.DropDownEntitiesSites)
        Me.PanelYearCurrEnity.ClientArea.Controls.Add(Me.UltraLabel2)
        Me.PanelYearCurrEnity.ClientArea.Controls.Add(Me.CMBO_YEAR)
        Me.PanelYearCurrEnity.ClientArea.Controls.Add(Me.CMBO_CURRENCY)
        Me.PanelYearCurrEnity.ClientArea.Controls.Add(Me.CMBO_ENTITY)
        Me.PanelYearCurrEnity.Location = New System.Drawing.Point(700, 56)
        Me.PanelYearCurrEnity.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelYearCurrEnity.Name = "PanelYearCurrEnity"
        Me.PanelYearCurrEnity.Size = New System.Drawing.Size(142, 73)
        Me.PanelYearCurrEnity.TabIndex = 0
        Me.PanelYearCurrEnity.UseAppStyling = False
        '
        'LblEntityOrSites
        '
        Appearance18.ForeColor = System.Drawing.Color.White
        Appearance18.TextHAlignAsString = "Right"
        Appearance18.TextVAlignAsString = "Middle"
        Me.LblEntityOrSites.Appearance = Appearance18
        Me.LblEntityOrSites.AutoSize = True
        Me.LblEntityOrSites.Location = New System.Drawing.Point(18, 53)
        Me.LblEntityOrSites.Name = "LblEntityOrSites"
        Me.LblEntityOrSites.Size = New System.Drawing.Size(36, 14)
        Me.LblEntityOrSites.TabIndex = 138
        Me.LblEntityOrSites.Text = "Entity:"
        Me.LblEntityOrSites.UseAppStyling = False
        '
        'UltraLabel3
        '
        Appearance26.ForeColor = System.Drawing.Color.White
        Appearance26.TextHAlignAsString = "Right"
        Appearance26.TextVAlignAsString = "Middle"
        Me.UltraLabel3.Appearance = Appearance26
        Me.UltraLabel3.AutoSize = True
        Me.UltraLabel3.Location = New System.Drawing.Point(1, 30)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(53, 14)
        Me.UltraLabel3.TabIndex = 137
        Me.UltraLabel3.Text = "Currency:"
        Me.UltraLabel3.UseAppStyling = False
        '
        'DropDownEntitiesSites
        '
        Me.DropDownEntitiesSites.Location = New System.Drawing.Point(61, 49)
        Me.DropDownEntitiesSites.Name = "DropDownEntitiesSites"
        Me.DropDownEntitiesSites.PopupItemKey = "TreeEntitySites"
        Me.DropDownEntitiesSites.PopupItemProvider = Me.ControlContainerTreeEntitySites
        Me.DropDownEntitiesSites.Size = New System.Drawing.Size(75, 21)
        Me.DropDownEntitiesSites.Style = Infragistics.Win.Misc.SplitButtonDisplayStyle.DropDown
        Me.DropDownEntitiesSites.TabIndex = 140
        Me.DropDownEntitiesSites.Text = "Sites"
        Me.DropDownEntitiesSites.Visible = False
        Me.DropDownEntitiesSites.WrapText = False
        '
        'ControlContainerTreeEntitySites
        '
        Me.ControlContainerTreeEntitySites.PopupControl = Me.TreeEntitySites
        '
        'UltraLabel2
        '
        Appearance27.ForeColor = System.Drawing.Color.White
        Appearance27.TextHAlignAsString = "Right"
        Appearance27.TextVAlignAsString = "Middle"
        Me.UltraLabel2.Appearance = Appearance27
        Me.UltraLabel2.AutoSize = True
        Me.UltraLabel2.Location = New System.Drawing.Point(23, 7)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(31, 14)
        Me.UltraLabel2.TabIndex = 136
        Me.UltraLabel2.Text = "Year:"
        Me.UltraLabel2.UseAppStyling = False
        '
        'CMBO_YEAR
        '
        Me.CMBO_YEAR.AllowDrop = True
        Appearance28.FontData.SizeInPoints = 8.0!
        Me.CMBO_YEAR.Appearance = Appearance28
        Me.CMBO_YEAR.DataSource = Me.T_COMBO_YEARBindingSource
        Me.CMBO_YEAR.DisplayMember = "ACCT_YEAR"
        Me.CMBO_YEAR.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Standard
        Me.CMBO_YEAR.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.CMBO_YEAR.LimitToList = True
        Me.CMBO_YEAR.Location = New System.Drawing.Point(61, 3)
        Me.CMBO_YEAR.Name = "CMBO_YEAR"
        Me.CMBO_YEAR.Size = New System.Drawing.Size(75, 21)
        Me.CMBO_YEAR.TabIndex = 3
        Me.CMBO_YEAR.ValueMember = "ACCT_YEAR"
        '
        'T_COMBO_YEARBindingSource
        '
        Me.T_COMBO_YEARBindingSource.DataMember = "T_COMBO_YEAR"
        Me.T_COMBO_YEARBindingSource.DataSource = Me.DsCombos
        '
        'CMBO_CURRENCY
        '
        Appearance14.FontData.SizeInPoints = 8.0!
        Me.CMBO_CURRENCY.Appearance = Appearance14
        Me.CMBO_CURRENCY.DataSource = Me.T_COMBO_CURRENCYBindingSource
        Me.CMBO_CURRENCY.DisplayMember = "CURRENCY_ID"
        Me.CMBO_CURRENCY.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Standard
        Me.CMBO_CURRENCY.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.CMBO_CURRENCY.Location = New System.Drawing.Point(61, 26)
        Me.CMBO_CURRENCY.Name = "CMBO_CURRENCY"
        Me.CMBO_CURRENCY.Size = New System.Drawing.Size(75, 21)
        Me.CMBO_CURRENCY.TabIndex = 4
        Me.CMBO_CURRENCY.ValueMember = "CURRENCY_ID"
        '
        'T_COMBO_CURRENCYBindingSource
        '
        Me.T_COMBO_CURRENCYBindingSource.DataMember = "T_COMBO_CURRENCY"
        Me.T_COMBO_CURRENCYBindingSource.DataSource = Me.DsCombos
        '
        'CMBO_ENTITY
        '
        Appearance20.FontData.SizeInPoints = 8.0!
        Me.CMBO_ENTITY.Appearance = Appearance20
        Me.CMBO_ENTITY.DataSource = Me.T_COMBO_ENTITYBindingSource
        Me.CMBO_ENTITY.DisplayMember = "ENTITY_ID"
        Me.CMBO_ENTITY.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Standard
        Me.CMBO_ENTITY.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.CMBO_ENTITY.Location = New System.Drawing.Point(61, 49)
        Me.CMBO_ENTITY.Name = "CMBO_ENTITY"
        Me.CMBO_ENTITY.Size = New System.Drawing.Size(75, 21)
        Me.CMBO_ENTITY.TabIndex = 5
        Me.CMBO_ENTITY.ValueMember = "ENTITY_ID"
        '
        'T_COMBO_ENTITYBindingSource
        '
        Me.T_COMBO_ENTITYBindingSource.DataMember = "T_COMBO_ENTITY"
        Me.T_COMBO_ENTITYBindingSource.DataSource = Me.DsCombos
        '
        'TAB_CONTROL
        '
        Appearance21.ForeColor = System.Drawing.Color.Maroon
        Me.TAB_CONTROL.CloseButtonAppearance = Appearance21
        Me.TAB_CONTROL.CloseButtonLocation = Infragistics.Win.UltraWinTabs.TabCloseButtonLocation.Right
        Me.TAB_CONTROL.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.TAB_CONTROL.Controls.Add(Me.UltraTabPageControl4)
        Me.TAB_CONTROL.Controls.Add(Me.UltraTabPageControl6)
        Me.TAB_CONTROL.Controls.Add(Me.UltraTabPageControl7)
        Me.TAB_CONTROL.Controls.Add(Me.UltraTabPageControl3)
        Me.TAB_CONTROL.Controls.Add(Me.UltraTabPageControl5)
        Me.TAB_CONTROL.Dock = System.Windows.Forms.DockStyle.Fill
        Appearance22.BackColor = System.Drawing.Color.Orange
        Appearance22.BackColor2 = System.Drawing.Color.Orange
        Me.TAB_CONTROL.HotTrackAppearance = Appearance22
        Me.TAB_CONTROL.Location = New System.Drawing.Point(0, 0)
        Me.TAB_CONTROL.Margin = New System.Windows.Forms.Padding(0)
        Me.TAB_CONTROL.Name = "TAB_CONTROL"
        Me.TAB_CONTROL.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.TAB_CONTROL.ShowButtonSeparators = True
        Me.TAB_CONTROL.Size = New System.Drawing.Size(1148, 512)
        Me.TAB_CONTROL.SpaceAfterTabs = New Infragistics.Win.DefaultableInteger(5)
        Me.TAB_CONTROL.SpaceBeforeTabs = New Infragistics.Win.DefaultableInteger(5)
        Me.TAB_CONTROL.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.VisualStudio
        Me.TAB_CONTROL.TabCloseButtonVisibility = Infragistics.Win.UltraWinTabs.TabCloseButtonVisibility.AsRequired
        Me.TAB_CONTROL.TabIndex = 0
        UltraTab1.Key = "TAB_FIN_RATIOS"
        UltraTab1.TabPage = Me.UltraTabPageControl7
        UltraTab1.Text = "Fin-Ratios"
        UltraTab1.Visible = False
        UltraTab2.Key = "TAB_EDIT_FIN_RATIOS"
        UltraTab2.TabPage = Me.UltraTabPageControl6
        UltraTab2.Text = "Edit Fin-Ratios"
        UltraTab2.Visible = False
        UltraTab3.Key = "INTERNAL_TABLES"
        UltraTab3.TabPage = Me.UltraTabPageControl4
        UltraTab3.Text = "Hidden (Aux-Internal tables)"
        UltraTab3.Visible = False
        UltraTab4.TabPage = Me.UltraTabPageControl3
        UltraTab4.Text = "Hidden - Report Definitions"
        UltraTab4.Visible = False
        UltraTab5.TabPage = Me.UltraTabPageControl5
        UltraTab5.Text = "Hidden Controls"
        UltraTab5.Visible = False
        Me.TAB_CONTROL.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3, UltraTab4, UltraTab5})
        Me.TAB_CONTROL.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.TAB_CONTROL.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        Me.TAB_CONTROL.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2007
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(1146, 488)
        '
        'FAccountMap_Fill_Panel
        '
        '
        'FAccountMap_Fill_Panel.ClientArea
        '
        Me.FAccountMap_Fill_Panel.ClientArea.Controls.Add(Me.TAB_CONTROL)
        Me.FAccountMap_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.FAccountMap_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FAccountMap_Fill_Panel.Location = New System.Drawing.Point(1, 149)
        Me.FAccountMap_Fill_Panel.Name = "FAccountMap_Fill_Panel"
        Me.FAccountMap_Fill_Panel.Size = New System.Drawing.Size(1148, 512)
        Me.FAccountMap_Fill_Panel.TabIndex = 1
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.AutoPopDelay = 50000
        Me.UltraToolTipManager1.ContainingControl = Me
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.BoldText
        Me.UltraToolTipManager1.InitialDelay = 1
        Appearance23.FontData.BoldAsString = "False"
        Appearance23.FontData.SizeInPoints = 7.0!
        Me.UltraToolTipManager1.ToolTipTitleAppearance = Appearance23
        '
        '_frmOutlookCRM1_Toolbars_Dock_Area_Top
        '
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Top.Name = "_frmOutlookCRM1_Toolbars_Dock_Area_Top"
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(1150, 149)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Top.ToolbarsManager = Me.ultraToolbarsManager1
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Top.UseAppStyling = False
        '
        'ultraToolbarsManager1
        '
        Me.ultraToolbarsManager1.AlwaysShowMenusExpanded = Infragistics.Win.DefaultableBoolean.[True]
        Me.ultraToolbarsManager1.DesignerFlags = 1
        Me.ultraToolbarsManager1.DockWithinContainer = Me
        Me.ultraToolbarsManager1.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        Me.ultraToolbarsManager1.LockToolbars = True
        Me.ultraToolbarsManager1.MenuAnimationStyle = Infragistics.Win.UltraWinToolbars.MenuAnimationStyle.System
        Me.ultraToolbarsManager1.MiniToolbar.ToolRowCount = 1
        Me.ultraToolbarsManager1.Office2007UICompatibility = False
        Me.ultraToolbarsManager1.Ribbon.AllowAutoHide = Infragistics.Win.DefaultableBoolean.[False]
        Me.ultraToolbarsManager1.Ribbon.Caption = "Financial Reports"
        Appearance32.BackColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer))
        Appearance32.FontData.SizeInPoints = 9.0!
        Me.ultraToolbarsManager1.Ribbon.CaptionAreaAppearance = Appearance32
        Appearance33.BackColor = System.Drawing.Color.FromArgb(CType(CType(67, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(152, Byte), Integer))
        Me.ultraToolbarsManager1.Ribbon.FileMenuButtonAppearance = Appearance33
        Appearance34.FontData.SizeInPoints = 7.5!
        Appearance34.ForeColor = System.Drawing.Color.White
        Me.ultraToolbarsManager1.Ribbon.GroupSettings.CaptionAppearance = Appearance34
        Appearance35.BackColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(126, Byte), Integer), CType(CType(123, Byte), Integer))
        Appearance35.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance35.BorderAlpha = Infragistics.Win.Alpha.Transparent
        Appearance35.BorderColor = System.Drawing.Color.FromArgb(CType(CType(67, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(152, Byte), Integer))
        Appearance35.ForeColor = System.Drawing.Color.White
        Me.ultraToolbarsManager1.Ribbon.GroupSettings.HotTrackAppearance = Appearance35
        Appearance36.ForeColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(187, Byte), Integer), CType(CType(191, Byte), Integer))
        Me.ultraToolbarsManager1.Ribbon.GroupSettings.ToolAppearance = Appearance36
        RibbonTab1.Caption = "FinBoard"
        RibbonGroup1.Caption = "Initial Selection"
        RibbonGroup1.MergeOrder = 4
        ControlContainerTool5.ControlName = "PanelYearCurrEnity"
        ControlContainerTool5.InstanceProps.Width = 142
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ControlContainerTool5})
        RibbonGroup2.Caption = "Budgets"
        RibbonGroup2.MergeOrder = 5
        ControlContainerTool8.ControlName = "PanelBudget"
        ControlContainerTool8.InstanceProps.Width = 129
        RibbonGroup2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ControlContainerTool8})
        RibbonGroup4.Caption = "Cut-Off"
        RibbonGroup4.MergeOrder = 6
        ControlContainerTool4.ControlName = "PanelCutOff"
        ControlContainerTool4.InstanceProps.Width = 201
        RibbonGroup4.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ControlContainerTool4})
        RibbonGroup3.Caption = "Display"
        RibbonGroup3.MergeOrder = 7
        ControlContainerTool11.ControlName = "PanelDisplay"
        ControlContainerTool11.InstanceProps.Width = 290
        RibbonGroup3.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ControlContainerTool11})
        RibbonGroup5.Caption = "Main Actions"
        RibbonGroup5.MergeOrder = 8
        RibbonGroup5.PreferredToolSize = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup5.Settings.CanCollapse = Infragistics.Win.DefaultableBoolean.[False]
        Appearance37.Image = My.Resources.Resources.AccGroupPlus
        RibbonGroup5.Settings.CollapsedAppearance = Appearance37
        ButtonTool4.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool22.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool22.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool5.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup5.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool4, ButtonTool22, ButtonTool5, ButtonTool6})
        RibbonGroup6.Caption = "Database"
        RibbonGroup6.MergeOrder = 90
        ControlContainerTool1.ControlName = "PanelDatabase"
        ControlContainerTool1.InstanceProps.Width = 125
        RibbonGroup6.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ControlContainerTool1})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1, RibbonGroup2, RibbonGroup4, RibbonGroup3, RibbonGroup5, RibbonGroup6})
        RibbonTab1.MergeOrder = 3
        Me.ultraToolbarsManager1.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        Me.ultraToolbarsManager1.Ribbon.QuickAccessToolbar.Visible = False
        Appearance11.BackColor = System.Drawing.Color.FromArgb(CType(CType(67, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(152, Byte), Integer))
        Me.ultraToolbarsManager1.Ribbon.TabAreaAppearance = Appearance11
        Appearance12.BackColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(84, Byte), Integer), CType(CType(94, Byte), Integer))
        Appearance12.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance12.BorderAlpha = Infragistics.Win.Alpha.UseAlphaLevel
        Appearance12.ForeColor = System.Drawing.Color.White
        Me.ultraToolbarsManager1.Ribbon.TabSettings.Appearance = Appearance12
        Appearance32_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(84, Byte), Integer), CType(CType(94, Byte), Integer))
        Appearance32_1.BorderAlpha = Infragistics.Win.Alpha.UseAlphaLevel
        Me.ultraToolbarsManager1.Ribbon.TabSettings.SelectedTabItemAppearance = Appearance32_1
        Appearance33_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(67, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(152, Byte), Integer))
        Me.ultraToolbarsManager1.Ribbon.TabSettings.TabItemAppearance = Appearance33_1
        Me.ultraToolbarsManager1.Ribbon.Visible = True
        Me.ultraToolbarsManager1.RuntimeCustomizationOptions = Infragistics.Win.UltraWinToolbars.RuntimeCustomizationOptions.None
        Me.ultraToolbarsManager1.SettingsKey = "1"
        Me.ultraToolbarsManager1.ShowFontNamesInFont = False
        Me.ultraToolbarsManager1.ShowFullMenusDelay = 0
        Me.ultraToolbarsManager1.ShowToolTips = False
        Me.ultraToolbarsManager1.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.RibbonWithStatusBar
        ControlContainerTool2.ControlName = "PanelYearCurrEnity"
        ControlContainerTool2.SharedPropsInternal.Width = 142
        ControlContainerTool3.ControlName = "PanelBudget"
        ControlContainerTool3.SharedPropsInternal.MergeType = Infragistics.Win.UltraWinToolbars.MenuMergeType.Merge
        ControlContainerTool3.SharedPropsInternal.Width = 129
        ControlContainerTool6.ControlName = "PanelDisplay"
        ControlContainerTool6.SharedPropsInternal.MergeType = Infragistics.Win.UltraWinToolbars.MenuMergeType.Merge
        ControlContainerTool6.SharedPropsInternal.Width = 290
        ControlContainerTool7.ControlName = "PanelCutOff"
        ControlContainerTool7.SharedPropsInternal.MergeType = Infragistics.Win.UltraWinToolbars.MenuMergeType.Merge
        ControlContainerTool7.SharedPropsInternal.Width = 201
        ControlContainerTool9.ControlName = "PanelDatabase"
        ControlContainerTool9.SharedPropsInternal.Width = 125
        Appearance34_1.Image = My.Resources.Resources.eb_Reports2
        ButtonTool1.SharedPropsInternal.AppearancesLarge.Appearance = Appearance34_1
        ButtonTool1.SharedPropsInternal.Caption = "Report List"
        Appearance35_1.BackColor = System.Drawing.Color.OrangeRed
        Appearance35_1.Image = My.Resources.Resources.eb_Refresh2
        ButtonTool2.SharedPropsInternal.AppearancesLarge.Appearance = Appearance35_1
        ButtonTool2.SharedPropsInternal.Caption = "Refresh"
        Appearance36_1.Image = My.Resources.Resources.eb_Print
        ButtonTool3.SharedPropsInternal.AppearancesLarge.Appearance = Appearance36_1
        ButtonTool3.SharedPropsInternal.Caption = "Print"
        Appearance37_1.Image = My.Resources.Resources.eb_Export
        ButtonTool7.SharedPropsInternal.AppearancesLarge.Appearance = Appearance37_1
        ButtonTool7.SharedPropsInternal.Caption = "Export to Excel"
        Me.ultraToolbarsManager1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ControlContainerTool2, ControlContainerTool3, ControlContainerTool6, ControlContainerTool7, ControlContainerTool9, ButtonTool1, ButtonTool2, ButtonTool3, ButtonTool7})
        Me.ultraToolbarsManager1.ToolSortingPrecedence = Infragistics.Win.UltraWinToolbars.ToolSortingPrecedence.Position
        Me.ultraToolbarsManager1.UseAppStyling = False
        Me.ultraToolbarsManager1.UseOsThemes = Infragistics.Win.DefaultableBoolean.[True]
        '
        '_frmOutlookCRM1_Toolbars_Dock_Area_Bottom
        '
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom.InitialResizeAreaExtent = 1
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 661)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom.Name = "_frmOutlookCRM1_Toolbars_Dock_Area_Bottom"
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(1150, 1)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.ultraToolbarsManager1
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom.UseAppStyling = False
        '
        '_frmOutlookCRM1_Toolbars_Dock_Area_Left
        '
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Left.InitialResizeAreaExtent = 1
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 149)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Left.Name = "_frmOutlookCRM1_Toolbars_Dock_Area_Left"
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(1, 512)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Left.ToolbarsManager = Me.ultraToolbarsManager1
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Left.UseAppStyling = False
        '
        '_frmOutlookCRM1_Toolbars_Dock_Area_Right
        '
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.InitialResizeAreaExtent = 1
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(1149, 149)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.Name = "_frmOutlookCRM1_Toolbars_Dock_Area_Right"
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(1, 512)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.ToolbarsManager = Me.ultraToolbarsManager1
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.UseAppStyling = False
        '
        'Worker
        '
        Me.Worker.WorkerReportsProgress = True
        Me.Worker.WorkerSupportsCancellation = True
        '
        'ACCOUNTBindingSource1
        '
        Me.ACCOUNTBindingSource1.DataMember = "ACCOUNT"
        Me.ACCOUNTBindingSource1.DataSource = Me.DsAccounts
        '
        'DsAccounts
        '
        Me.DsAccounts.DataSetName = "DsAccounts"
        Me.DsAccounts.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'ACCOUNT_BUDGETBindingSource
        '
        Me.ACCOUNT_BUDGETBindingSource.DataMember = "ACCOUNT_BUDGET"
        Me.ACCOUNT_BUDGETBindingSource.DataSource = Me.DsAccountBalances
        '
        'FFinBoard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1150, 662)
        Me.ControlBox = False
        Me.Controls.Add(Me.FAccountMap_Fill_Panel)
        Me.Controls.Add(Me._frmOutlookCRM1_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmOutlookCRM1_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._frmOutlookCRM1_Toolbars_Dock_Area_Top)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(1150, 500)
        Me.Name = "FFinBoard"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Financial Dashboard"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.UltraTabPageControl7.ResumeLayout(False)
        Me.UltraTabPageControl7.PerformLayout()
        CType(Me.CHART_RATIOS1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AUX_CHART_RATIOSBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsCharts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LIST_VIEW_FINANCIAL_RATIOS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl6.ResumeLayout(False)
        Me.UltraTabPageControl6.PerformLayout()
        CType(Me.TB_AUX_PLACEHOLDER_FOR_FORMULA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV_FINANCIAL_RATIOS_LIST, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraCalcManagerFinancialRatios, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_FORMULA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FINANCIAL_FORMULASBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsFormulas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_FINANCIAL_RATIO_DESCRIPTION, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMBO_DEC_PLACES, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMBO_DATA_TYPE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl4.ResumeLayout(False)
        CType(Me.DGV_TEMP_FOR_CHART_IS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TEMP_FOR_CHART_INCOME_STMTBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsAccountBalances, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV_TEMP_FOR_CHART_BAL_SHEET, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TEMP_FOR_CHART_BAL_SHEETBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl3.ResumeLayout(False)
        CType(Me.DGV_REPORTS_DEFINITIONS_HIDDEN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.REPORTBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsReports, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl5.ResumeLayout(False)
        Me.UltraTabPageControl5.PerformLayout()
        CType(Me.TreeEntitySites, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelDatabase.ClientArea.ResumeLayout(False)
        Me.PanelDatabase.ClientArea.PerformLayout()
        Me.PanelDatabase.ResumeLayout(False)
        CType(Me.CMBO_DATABASES, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelCutOff.ClientArea.ResumeLayout(False)
        Me.PanelCutOff.ClientArea.PerformLayout()
        Me.PanelCutOff.ResumeLayout(False)
        CType(Me.OP_PERIODS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMBO_CURRENT_MONTH, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelDisplay.ClientArea.ResumeLayout(False)
        Me.PanelDisplay.ClientArea.PerformLayout()
        Me.PanelDisplay.ResumeLayout(False)
        CType(Me.CHK_SHOW_CHARTS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_SHOW_PREV_YEAR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_SHOW_VERTICAL_ANALYSIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_SHOW_CONSOLIDATION, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_ACC_WITH_ACTIVITY_ONLY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMBO_DIVISOR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_SHOW_GRID_LINES, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelBudget.ClientArea.ResumeLayout(False)
        Me.PanelBudget.ClientArea.PerformLayout()
        Me.PanelBudget.ResumeLayout(False)
        CType(Me.CMBO_BUDGET, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BUDGET_TYPE_CODESBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsCombos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_SHOW_BUDGET, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelYearCurrEnity.ClientArea.ResumeLayout(False)
        Me.PanelYearCurrEnity.ClientArea.PerformLayout()
        Me.PanelYearCurrEnity.ResumeLayout(False)
        CType(Me.CMBO_YEAR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.T_COMBO_YEARBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMBO_CURRENCY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.T_COMBO_CURRENCYBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMBO_ENTITY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.T_COMBO_ENTITYBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TAB_CONTROL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TAB_CONTROL.ResumeLayout(False)
        Me.FAccountMap_Fill_Panel.ClientArea.ResumeLayout(False)
        Me.FAccountMap_Fill_Panel.ResumeLayout(False)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ultraToolbarsManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.REPORTS_PERMISSION_CTROLBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ACCOUNTBindingSource1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsAccounts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ACCOUNT_BUDGETBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
