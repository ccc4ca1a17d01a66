Partial Class FInventoryBackdated
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("T_INV_BACKDATED", -1)
        Dim SiteId As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SiteId")
        Dim Part As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Part")
        Dim TotQty As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TotQty")
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance1 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.LessThan, "0", False, GetType(String))}, New Infragistics.Win.Appearance() {Appearance2})
        Dim MaterialCost As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("MaterialCost")
        Dim Appearance70 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim LaborCost As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LaborCost")
        Dim Appearance71 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim BurdenCost As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BurdenCost")
        Dim Appearance72 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ServiceCost As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ServiceCost")
        Dim Appearance73 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim InventoryBalance As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("InventoryBalance")
        Dim Appearance74 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Difference As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Difference")
        Dim Appearance75 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance76 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance7 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.NotEquals, "0", False, GetType(String))}, New Infragistics.Win.Appearance() {Appearance76})
        Dim TotCost As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TotCost")
        Dim Appearance77 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance78 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance8 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.LessThan, "0", False, GetType(String))}, New Infragistics.Win.Appearance() {Appearance78})
        Dim Whs As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Whs")
        Dim Appearance79 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Loc As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Loc")
        Dim QtyConsumed As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("QtyConsumed")
        Dim Appearance80 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim DollarsConsumed As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DollarsConsumed")
        Dim Appearance81 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Turns As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Turns")
        Dim Appearance82 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Description As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Description")
        Dim Cmdty As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Cmdty")
        Dim ProdCode As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ProdCode")
        Dim CalcValByWhsWhenFIFObyPart As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CalcValByWhsWhenFIFObyPart")
        Dim Appearance83 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance84 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance10 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.LessThan, "0", False, GetType(String))}, New Infragistics.Win.Appearance() {Appearance84})
        Dim UoM As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("UoM")
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim TOT_UNIT_COST As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TOT_UNIT_COST")
        Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim FABRICATED As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FABRICATED")
        Dim Appearance62 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim PURCHASED As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PURCHASED")
        Dim Appearance63 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim MFG_PART_ID As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("MFG_PART_ID")
        Dim SAFETY_STOCK_QTY As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SAFETY_STOCK_QTY")
        Dim Appearance64 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim PLANNER_USER_ID As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PLANNER_USER_ID")
        Dim BUYER_USER_ID As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BUYER_USER_ID")
        Dim ABC_CODE As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ABC_CODE")
        Dim Appearance65 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UNIT_MATERIAL_COST As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("UNIT_MATERIAL_COST")
        Dim Appearance66 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UNIT_LABOR_COST As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("UNIT_LABOR_COST")
        Dim Appearance67 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UNIT_BURDEN_COST As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("UNIT_BURDEN_COST")
        Dim Appearance68 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UNIT_SERVICE_COST As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("UNIT_SERVICE_COST")
        Dim Appearance69 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim FIXED_COST As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FIXED_COST")
        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UNIT_PRICE As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("UNIT_PRICE")
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim QTY_ON_HAND As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("QTY_ON_HAND")
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim QTY_ON_ORDER As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("QTY_ON_ORDER")
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim QTY_IN_DEMAND As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("QTY_IN_DEMAND")
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Traceable As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Traceable")
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Reset Grid Layout (display default/common columns)", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Shows the Context Menu for the Grid", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Show/Hide Grid's horizontal scroll bar", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Allow Freezing columns", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Remove Filters", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Source of cost used in the valuation", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance85 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Reset Grid Layout (display default/common columns)", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim DateButton1 As Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton = New Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton()
        Dim DateButton2 As Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton = New Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton()
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("  ", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim PaintElement1 As Infragistics.UltraChart.Resources.Appearance.PaintElement = New Infragistics.UltraChart.Resources.Appearance.PaintElement()
        Dim ColumnChartAppearance1 As Infragistics.UltraChart.Resources.Appearance.ColumnChartAppearance = New Infragistics.UltraChart.Resources.Appearance.ColumnChartAppearance()
        Dim ChartTextAppearance1 As Infragistics.UltraChart.Resources.Appearance.ChartTextAppearance = New Infragistics.UltraChart.Resources.Appearance.ChartTextAppearance()
        Dim GradientEffect4 As Infragistics.UltraChart.Resources.Appearance.GradientEffect = New Infragistics.UltraChart.Resources.Appearance.GradientEffect()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem10 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem9 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem8 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem11 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim PaintElement2 As Infragistics.UltraChart.Resources.Appearance.PaintElement = New Infragistics.UltraChart.Resources.Appearance.PaintElement()
        Dim TimeAxisAppearance1 As Infragistics.UltraChart.Resources.Appearance.TimeAxisAppearance = New Infragistics.UltraChart.Resources.Appearance.TimeAxisAppearance()
        Dim GradientEffect5 As Infragistics.UltraChart.Resources.Appearance.GradientEffect = New Infragistics.UltraChart.Resources.Appearance.GradientEffect()
        Dim UltraGridBand2 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("INVENTORY_BALANCE_EVOLUTION", -1)
        Dim POSTING_DATE As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("POSTING_DATE")
        Dim Tot_Amnt As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Tot_Amnt")
        Dim UltraGridBand3 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("INV_BALANCE_BY_GL", -1)
        Dim SiteId1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SiteId")
        Dim Account As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Account")
        Dim GlDescription As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DESCRIPTION")
        Dim GlType As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TYPE")
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Material As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Material")
        Dim Labor As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Labor")
        Dim Burden As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Burden")
        Dim [Service] As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Service")
        Dim Total As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Total")
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim GLBalance As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("GLBalance")
        Dim Difference1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Difference")
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance9 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.LessThan, "0", False, GetType(String)), New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.GreaterThan, "0", False, GetType(String))}, New Infragistics.Win.Appearance() {Appearance9, Appearance21})
        Dim TotalOtherPostingDate As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TotalOtherPostingDate")
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim GLBalanceOtherPostingDate As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("GLBalanceOtherPostingDate")
        Dim DifferenceOtherPostingDate As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DifferenceOtherPostingDate")
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo22 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab13 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab14 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab15 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab16 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim ValueListItem12 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem13 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem14 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FInventoryBackdated))
        Dim DateButton3 As Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton = New Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.DGV_INVENTORY = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.T_INV_BACKDATEDBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DsInventory = New WelvoVex.DsInventory()
        Me.UltraSplitter1 = New Infragistics.Win.Misc.UltraSplitter()
        Me.PanelCharts = New Infragistics.Win.Misc.UltraPanel()
        Me.ElementHostWpf = New System.Windows.Forms.Integration.ElementHost()
        Me.InvTransHistoryChart1 = New BravoBex.FancyCharts.InventoryCharts.InvTransHistoryChart()
        Me.UltraPanel2 = New Infragistics.Win.Misc.UltraPanel()
        Me.BtnDashboard = New Infragistics.Win.Misc.UltraButton()
        Me.BtnContextMenu = New Infragistics.Win.Misc.UltraButton()
        Me.BtnShowGridHorizontalScrollBar = New Infragistics.Win.Misc.UltraButton()
        Me.Btn_ALLOW_PIN_COL = New Infragistics.Win.Misc.UltraButton()
        Me.BtnRemoveFilters = New Infragistics.Win.Misc.UltraButton()
        Me.LblStdCostSource = New System.Windows.Forms.Label()
        Me.OP_STD_COST_SOURCE = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.LBL_TOT_ROWS_DGV_INVENTORY = New System.Windows.Forms.Label()
        Me.CHK_LOAD_ADDITIONAL_PART_INFO = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.BtnResetGridLayout = New Infragistics.Win.Misc.UltraButton()
        Me.PanelConsumption = New Infragistics.Win.Misc.UltraPanel()
        Me.LBL_MAT_CONSU_END = New System.Windows.Forms.Label()
        Me.LBL_MAT_CONSU_START = New System.Windows.Forms.Label()
        Me.DT_START_MAT_CONSUMPTION = New Infragistics.Win.UltraWinSchedule.UltraCalendarCombo()
        Me.DT_END_MAT_CONSUMPTION = New Infragistics.Win.UltraWinSchedule.UltraCalendarCombo()
        Me.CHK_MATERIAL_CONSUMPTION = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Lbl_now_doing = New System.Windows.Forms.Label()
        Me.BtnQuickPrintDGV_INVENTORY = New Infragistics.Win.Misc.UltraButton()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.Lab_NO_DATA = New System.Windows.Forms.Label()
        Me.UltraChart1 = New Infragistics.Win.UltraWinChart.UltraChart()
        Me.UltraPanel1 = New Infragistics.Win.Misc.UltraPanel()
        Me.CMBO_CHART_GROUPEDBY = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.CHK_ADDIOTIONAL_CHART_CONTROLS = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PANEL_CHART_CONTROL = New Infragistics.Win.Misc.UltraPanel()
        Me.LabelScale = New System.Windows.Forms.Label()
        Me.LabelY = New System.Windows.Forms.Label()
        Me.LabelZ = New System.Windows.Forms.Label()
        Me.LabelX = New System.Windows.Forms.Label()
        Me.TrackBarScale = New System.Windows.Forms.TrackBar()
        Me.TrackBarZ = New System.Windows.Forms.TrackBar()
        Me.trackBarX = New System.Windows.Forms.TrackBar()
        Me.TrackBarY = New System.Windows.Forms.TrackBar()
        Me.CMBO_CHART_TYPE = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.CHART_INV_EVOL = New Infragistics.Win.UltraWinChart.UltraChart()
        Me.INVENTORY_BALANCE_EVOLUTIONBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DGV_INV_EVOLUTION = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.PANEL_INV_EVOLUTION_FILTERS = New Infragistics.Win.Misc.UltraPanel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.DGV_INV_BALANCE_BY_GL = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.INV_BALANCE_BY_GLBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.PanelInvBalByGlTop = New Infragistics.Win.Misc.UltraPanel()
        Me.BtnGetCompleteCurrentInventoryBalances = New Infragistics.Win.Misc.UltraButton()
        Me.BtnGetGlBalanceForAlternativeMonth = New Infragistics.Win.Misc.UltraButton()
        Me.ChkGetGlBalanceForAlternativeMonth = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.CMBO_POSTING_DATES_ALTERNATIVE_FOR_GL_BALANCES = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.BtnQuickPrintDGV_INV_BALANCE_BY_GL = New Infragistics.Win.Misc.UltraButton()
        Me.PANEL_1 = New Infragistics.Win.Misc.UltraPanel()
        Me.ChkSelectMultipleSites = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.LblSite = New System.Windows.Forms.Label()
        Me.CMBO_SITE = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.LabelTitulo = New System.Windows.Forms.Label()
        Me.Btn_Expand_Inv_Gauge = New Infragistics.Win.Misc.UltraButton()
        Me.ElementHost1 = New System.Windows.Forms.Integration.ElementHost()
        Me.UC_Gauge2 = New WelvoVex.UC_Gauge()
        Me.LBL_APP_GLOBAL_MSG = New System.Windows.Forms.Label()
        Me.CMBO_DATABASES = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.LalDifference = New System.Windows.Forms.Label()
        Me.Lbl_Difference = New System.Windows.Forms.Label()
        Me.Lbl_Tot_Inventory_balance = New System.Windows.Forms.Label()
        Me.LabInvBalSysCur = New System.Windows.Forms.Label()
        Me.Lbl_Tot_Inventory = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.LBL_VERSION = New System.Windows.Forms.Label()
        Me.LBL_EnhancementReq = New System.Windows.Forms.Label()
        Me.CMBO_POSTING_DATES = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Btn_Refresh = New Infragistics.Win.Misc.UltraButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Btn_export_to_excel = New Infragistics.Win.Misc.UltraButton()
        Me._FPrincipal_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._FPrincipal_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._FPrincipal_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._FPrincipal_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.FInventoryBackdated_Fill_Panel = New System.Windows.Forms.Panel()
        Me.TAB_CONTROL = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.PanelTop = New Infragistics.Win.Misc.UltraPanel()
        Me.OpChart = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.ChckAddInvStatsAndChart = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.PANEL_MAIN_DATES = New Infragistics.Win.Misc.UltraPanel()
        Me.ChkTurbo = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.CHK_SHOW_LOC_DETAILS = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.LBL_appStylistRuntime = New System.Windows.Forms.Label()
        Me.CHK_SHOW_WHS_DETAIL = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.DT_PICKER = New Infragistics.Win.UltraWinSchedule.UltraCalendarCombo()
        Me.CHK_RECONCILE_WITH_INV_BAL = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.PA_SAVE_LAYOUTS = New Infragistics.Win.Misc.UltraPanel()
        Me.Btn_Load_Layout = New Infragistics.Win.Misc.UltraButton()
        Me.Btn_Save_Layout = New Infragistics.Win.Misc.UltraButton()
        Me.UltraTabbedMdiManager1 = New Infragistics.Win.UltraWinTabbedMdi.UltraTabbedMdiManager(Me.components)
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.BGW_INV_VALUATION = New System.ComponentModel.BackgroundWorker()
        Me.BGW_VALUE_BY_WHS = New System.ComponentModel.BackgroundWorker()
        Me.UltraGridFilterUIProvider1 = New Infragistics.Win.SupportDialogs.FilterUIProvider.UltraGridFilterUIProvider(Me.components)
        Me.AppStylistRuntime1 = New Infragistics.Win.AppStyling.Runtime.AppStylistRuntime(Me.components)
        Me.InboxControlStyler1 = New Infragistics.Win.AppStyling.Runtime.InboxControlStyler(Me.components)
        Me.DsConfig = New WelvoVex.DsConfig()
        Me.T_INVENTORY_BALANCEBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.DGV_INVENTORY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.T_INV_BACKDATEDBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsInventory, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelCharts.ClientArea.SuspendLayout()
        Me.PanelCharts.SuspendLayout()
        Me.UltraPanel2.ClientArea.SuspendLayout()
        Me.UltraPanel2.SuspendLayout()
        CType(Me.OP_STD_COST_SOURCE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_LOAD_ADDITIONAL_PART_INFO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelConsumption.ClientArea.SuspendLayout()
        Me.PanelConsumption.SuspendLayout()
        CType(Me.DT_START_MAT_CONSUMPTION, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DT_END_MAT_CONSUMPTION, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_MATERIAL_CONSUMPTION, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.UltraChart1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraPanel1.ClientArea.SuspendLayout()
        Me.UltraPanel1.SuspendLayout()
        CType(Me.CMBO_CHART_GROUPEDBY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_ADDIOTIONAL_CHART_CONTROLS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PANEL_CHART_CONTROL.ClientArea.SuspendLayout()
        Me.PANEL_CHART_CONTROL.SuspendLayout()
        CType(Me.TrackBarScale, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBarZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trackBarX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBarY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMBO_CHART_TYPE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl3.SuspendLayout()
        CType(Me.CHART_INV_EVOL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.INVENTORY_BALANCE_EVOLUTIONBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGV_INV_EVOLUTION, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PANEL_INV_EVOLUTION_FILTERS.ClientArea.SuspendLayout()
        Me.PANEL_INV_EVOLUTION_FILTERS.SuspendLayout()
        Me.UltraTabPageControl4.SuspendLayout()
        CType(Me.DGV_INV_BALANCE_BY_GL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.INV_BALANCE_BY_GLBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelInvBalByGlTop.ClientArea.SuspendLayout()
        Me.PanelInvBalByGlTop.SuspendLayout()
        CType(Me.ChkGetGlBalanceForAlternativeMonth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMBO_POSTING_DATES_ALTERNATIVE_FOR_GL_BALANCES, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PANEL_1.ClientArea.SuspendLayout()
        Me.PANEL_1.SuspendLayout()
        CType(Me.ChkSelectMultipleSites, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMBO_SITE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMBO_DATABASES, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMBO_POSTING_DATES, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FInventoryBackdated_Fill_Panel.SuspendLayout()
        CType(Me.TAB_CONTROL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TAB_CONTROL.SuspendLayout()
        Me.PanelTop.ClientArea.SuspendLayout()
        Me.PanelTop.SuspendLayout()
        CType(Me.OpChart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChckAddInvStatsAndChart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PANEL_MAIN_DATES.ClientArea.SuspendLayout()
        Me.PANEL_MAIN_DATES.SuspendLayout()
        CType(Me.ChkTurbo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_SHOW_LOC_DETAILS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_SHOW_WHS_DETAIL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DT_PICKER, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_RECONCILE_WITH_INV_BAL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PA_SAVE_LAYOUTS.ClientArea.SuspendLayout()
        Me.PA_SAVE_LAYOUTS.SuspendLayout()
        CType(Me.UltraTabbedMdiManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsConfig, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.T_INVENTORY_BALANCEBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'UltraTabPageControl1
        Me.UltraTabPageControl1.Controls.Add(Me.DGV_INVENTORY)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraSplitter1)
        Me.UltraTabPageControl1.Controls.Add(Me.PanelCharts)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraPanel2)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(1, 22)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(1382, 523)
        'DGV_INVENTORY
        Me.DGV_INVENTORY.DataSource = Me.T_INV_BACKDATEDBindingSource
        Me.DGV_INVENTORY.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        SiteId.Header.Caption = "Site Id"
        SiteId.Header.VisiblePosition = 0
        SiteId.Width = 112
        Part.Header.VisiblePosition = 1
        Part.MinWidth = 70
        Part.Width = 102
        Appearance1.TextHAlignAsString = "Right"
        TotQty.CellAppearance = Appearance1
        TotQty.Format = "N2"
        TotQty.Header.Caption = "Tot Qty"
        TotQty.Header.VisiblePosition = 19
        Appearance2.BackColor = System.Drawing.Color.Red
        Appearance2.ForeColor = System.Drawing.Color.Black
        TotQty.ValueBasedAppearance = ConditionValueAppearance1
        TotQty.Width = 110
        Appearance70.TextHAlignAsString = "Right"
        MaterialCost.CellAppearance = Appearance70
        MaterialCost.Format = "C2"
        MaterialCost.Header.Caption = "Material"
        MaterialCost.Header.VisiblePosition = 20
        MaterialCost.Width = 106
        Appearance71.TextHAlignAsString = "Right"
        LaborCost.CellAppearance = Appearance71
        LaborCost.Format = "C2"
        LaborCost.Header.Caption = "Labor"
        LaborCost.Header.VisiblePosition = 21
        LaborCost.Width = 104
        Appearance72.TextHAlignAsString = "Right"
        BurdenCost.CellAppearance = Appearance72
        BurdenCost.Format = "C2"
        BurdenCost.Header.Caption = "Burden"
        BurdenCost.Header.VisiblePosition = 22
        BurdenCost.Width = 100
        Appearance73.TextHAlignAsString = "Right"
        ServiceCost.CellAppearance = Appearance73
        ServiceCost.Format = "C2"
        ServiceCost.Header.Caption = "Service"
        ServiceCost.Header.VisiblePosition = 23
        ServiceCost.Width = 104
        Appearance74.TextHAlignAsString = "Right"
        InventoryBalance.CellAppearance = Appearance74
        InventoryBalance.Format = "C2"
        InventoryBalance.Header.Caption = "Inv Balance"
        InventoryBalance.Header.VisiblePosition = 26
        InventoryBalance.Hidden = True
        InventoryBalance.MinWidth = 90
        InventoryBalance.Width = 90
        Appearance75.TextHAlignAsString = "Right"
        Difference.CellAppearance = Appearance75
        Difference.Format = "C2"
        Difference.Header.VisiblePosition = 27
        Difference.Hidden = True
        Difference.MinWidth = 90
        Appearance76.BackColor = System.Drawing.Color.Yellow
        Appearance76.ForeColor = System.Drawing.Color.Black
        Difference.ValueBasedAppearance = ConditionValueAppearance7
        Difference.Width = 90
        Appearance77.Cursor = System.Windows.Forms.Cursors.Hand
        Appearance77.FontData.UnderlineAsString = "True"
        Appearance77.ForeColor = System.Drawing.Color.Blue
        Appearance77.TextHAlignAsString = "Right"
        TotCost.CellAppearance = Appearance77
        TotCost.Format = "C2"
        TotCost.Header.Caption = "Tot Inventory"
        TotCost.Header.VisiblePosition = 24
        TotCost.MinWidth = 100
        Appearance78.BackColor = System.Drawing.Color.Red
        Appearance78.ForeColor = System.Drawing.Color.Black
        TotCost.ValueBasedAppearance = ConditionValueAppearance8
        TotCost.Width = 119
        Appearance79.TextHAlignAsString = "Right"
        Whs.CellAppearance = Appearance79
        Whs.Format = "C2"
        Whs.Header.VisiblePosition = 17
        Whs.Hidden = True
        Whs.Width = 80
        Loc.Header.VisiblePosition = 18
        Loc.Hidden = True
        Loc.Width = 91
        Appearance80.TextHAlignAsString = "Right"
        QtyConsumed.CellAppearance = Appearance80
        QtyConsumed.Format = "N2"
        QtyConsumed.Header.Caption = "Qty Consumed"
        QtyConsumed.Header.VisiblePosition = 28
        QtyConsumed.Hidden = True
        QtyConsumed.Width = 80
        Appearance81.TextHAlignAsString = "Right"
        DollarsConsumed.CellAppearance = Appearance81
        DollarsConsumed.Format = "C2"
        DollarsConsumed.Header.Caption = "Dollars Consumed"
        DollarsConsumed.Header.VisiblePosition = 29
        DollarsConsumed.Hidden = True
        DollarsConsumed.Width = 80
        Appearance82.TextHAlignAsString = "Right"
        Turns.CellAppearance = Appearance82
        Turns.Format = "N2"
        Turns.Header.VisiblePosition = 30
        Turns.Hidden = True
        Turns.Width = 80
        Description.Header.VisiblePosition = 2
        Description.MinWidth = 80
        Description.Width = 82
        Cmdty.Header.VisiblePosition = 4
        Cmdty.Width = 81
        ProdCode.Header.VisiblePosition = 3
        ProdCode.Width = 79
        Appearance83.Cursor = System.Windows.Forms.Cursors.Hand
        Appearance83.FontData.UnderlineAsString = "True"
        Appearance83.ForeColor = System.Drawing.Color.Blue
        Appearance83.TextHAlignAsString = "Right"
        CalcValByWhsWhenFIFObyPart.CellAppearance = Appearance83
        CalcValByWhsWhenFIFObyPart.Format = "C2"
        CalcValByWhsWhenFIFObyPart.Header.Caption = "Tot Inventory (estimated)"
        CalcValByWhsWhenFIFObyPart.Header.VisiblePosition = 25
        CalcValByWhsWhenFIFObyPart.MinWidth = 100
        Appearance84.BackColor = System.Drawing.Color.Red
        Appearance84.ForeColor = System.Drawing.Color.Black
        CalcValByWhsWhenFIFObyPart.ValueBasedAppearance = ConditionValueAppearance10
        CalcValByWhsWhenFIFObyPart.Width = 121
        Appearance60.TextHAlignAsString = "Center"
        UoM.CellAppearance = Appearance60
        UoM.Header.VisiblePosition = 8
        UoM.Width = 69
        Appearance61.TextHAlignAsString = "Right"
        TOT_UNIT_COST.CellAppearance = Appearance61
        TOT_UNIT_COST.Format = "C2"
        TOT_UNIT_COST.Header.Caption = "Unit Tot Cost"
        TOT_UNIT_COST.Header.VisiblePosition = 36
        TOT_UNIT_COST.Hidden = True
        TOT_UNIT_COST.Width = 80
        Appearance62.TextHAlignAsString = "Center"
        FABRICATED.CellAppearance = Appearance62
        FABRICATED.Header.Caption = "Fab"
        FABRICATED.Header.VisiblePosition = 7
        FABRICATED.Hidden = True
        FABRICATED.Width = 87
        Appearance63.TextHAlignAsString = "Center"
        PURCHASED.CellAppearance = Appearance63
        PURCHASED.Header.Caption = "Pur"
        PURCHASED.Header.VisiblePosition = 6
        PURCHASED.Hidden = True
        PURCHASED.Width = 80
        MFG_PART_ID.Header.Caption = "Mfg Part Id"
        MFG_PART_ID.Header.VisiblePosition = 5
        MFG_PART_ID.Hidden = True
        MFG_PART_ID.Width = 99
        Appearance64.TextHAlignAsString = "Right"
        SAFETY_STOCK_QTY.CellAppearance = Appearance64
        SAFETY_STOCK_QTY.Format = "N2"
        SAFETY_STOCK_QTY.Header.Caption = "Safety Stk"
        SAFETY_STOCK_QTY.Header.VisiblePosition = 12
        SAFETY_STOCK_QTY.Hidden = True
        SAFETY_STOCK_QTY.Width = 80
        PLANNER_USER_ID.Header.Caption = "Planner"
        PLANNER_USER_ID.Header.VisiblePosition = 10
        PLANNER_USER_ID.Hidden = True
        PLANNER_USER_ID.Width = 134
        BUYER_USER_ID.Header.Caption = "Buyer"
        BUYER_USER_ID.Header.VisiblePosition = 11
        BUYER_USER_ID.Hidden = True
        BUYER_USER_ID.Width = 136
        Appearance65.TextHAlignAsString = "Center"
        ABC_CODE.CellAppearance = Appearance65
        ABC_CODE.Header.Caption = "ABC"
        ABC_CODE.Header.VisiblePosition = 16
        ABC_CODE.Hidden = True
        ABC_CODE.Width = 119
        Appearance66.TextHAlignAsString = "Right"
        UNIT_MATERIAL_COST.CellAppearance = Appearance66
        UNIT_MATERIAL_COST.Format = "C2"
        UNIT_MATERIAL_COST.Header.Caption = "Unit Mat Cost"
        UNIT_MATERIAL_COST.Header.VisiblePosition = 32
        UNIT_MATERIAL_COST.Hidden = True
        UNIT_MATERIAL_COST.Width = 80
        Appearance67.TextHAlignAsString = "Right"
        UNIT_LABOR_COST.CellAppearance = Appearance67
        UNIT_LABOR_COST.Format = "C2"
        UNIT_LABOR_COST.Header.Caption = "Unit Lab Cost"
        UNIT_LABOR_COST.Header.VisiblePosition = 33
        UNIT_LABOR_COST.Hidden = True
        UNIT_LABOR_COST.Width = 80
        Appearance68.TextHAlignAsString = "Right"
        UNIT_BURDEN_COST.CellAppearance = Appearance68
        UNIT_BURDEN_COST.Format = "C2"
        UNIT_BURDEN_COST.Header.Caption = "Unit Bur Cost"
        UNIT_BURDEN_COST.Header.VisiblePosition = 34
        UNIT_BURDEN_COST.Hidden = True
        UNIT_BURDEN_COST.Width = 80
        Appearance69.TextHAlignAsString = "Right"
        UNIT_SERVICE_COST.CellAppearance = Appearance69
        UNIT_SERVICE_COST.Format = "C2"
        UNIT_SERVICE_COST.Header.Caption = "Unit Ser Cost"
        UNIT_SERVICE_COST.Header.VisiblePosition = 35
        UNIT_SERVICE_COST.Hidden = True
        UNIT_SERVICE_COST.Width = 80
        Appearance59.TextHAlignAsString = "Right"
        FIXED_COST.CellAppearance = Appearance59
        FIXED_COST.Format = "C2"
        FIXED_COST.Header.Caption = "Fixed Cost"
        FIXED_COST.Header.VisiblePosition = 31
        FIXED_COST.Hidden = True
        FIXED_COST.Width = 80
        Appearance58.TextHAlignAsString = "Right"
        UNIT_PRICE.CellAppearance = Appearance58
        UNIT_PRICE.Format = "C2"
        UNIT_PRICE.Header.Caption = "Unit Price"
        UNIT_PRICE.Header.VisiblePosition = 37
        UNIT_PRICE.Hidden = True
        UNIT_PRICE.Width = 80
        Appearance57.TextHAlignAsString = "Right"
        QTY_ON_HAND.CellAppearance = Appearance57
        QTY_ON_HAND.Format = "N2"
        QTY_ON_HAND.Header.Caption = "Qty On Hand"
        QTY_ON_HAND.Header.VisiblePosition = 13
        QTY_ON_HAND.Hidden = True
        QTY_ON_HAND.Width = 80
        Appearance56.TextHAlignAsString = "Right"
        QTY_ON_ORDER.CellAppearance = Appearance56
        QTY_ON_ORDER.Format = "N2"
        QTY_ON_ORDER.Header.Caption = "Qty On Order"
        QTY_ON_ORDER.Header.VisiblePosition = 14
        QTY_ON_ORDER.Hidden = True
        QTY_ON_ORDER.Width = 80
        Appearance55.TextHAlignAsString = "Right"
        QTY_IN_DEMAND.CellAppearance = Appearance55
        QTY_IN_DEMAND.Format = "N2"
        QTY_IN_DEMAND.Header.Caption = "Qty in Demand"
        QTY_IN_DEMAND.Header.VisiblePosition = 15
        QTY_IN_DEMAND.Hidden = True
        QTY_IN_DEMAND.Width = 80
        Traceable.Header.VisiblePosition = 9
        Traceable.MaxWidth = 80
        Traceable.MinWidth = 5
        Traceable.Width = 72
        UltraGridBand1.Columns.AddRange(New Object() {SiteId, Part, TotQty, MaterialCost, LaborCost, BurdenCost, ServiceCost, InventoryBalance, Difference, TotCost, Whs, Loc, QtyConsumed, DollarsConsumed, Turns, Description, Cmdty, ProdCode, CalcValByWhsWhenFIFObyPart, UoM, TOT_UNIT_COST, FABRICATED, PURCHASED, MFG_PART_ID, SAFETY_STOCK_QTY, PLANNER_USER_ID, BUYER_USER_ID, ABC_CODE, UNIT_MATERIAL_COST, UNIT_LABOR_COST, UNIT_BURDEN_COST, UNIT_SERVICE_COST, FIXED_COST, UNIT_PRICE, QTY_ON_HAND, QTY_ON_ORDER, QTY_IN_DEMAND, Traceable})
        Me.DGV_INVENTORY.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.DGV_INVENTORY.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_INVENTORY.DisplayLayout.DefaultSelectedBackColor = System.Drawing.Color.Empty
        Me.DGV_INVENTORY.DisplayLayout.MaxColScrollRegions = 1
        Me.DGV_INVENTORY.DisplayLayout.MaxRowScrollRegions = 1
        Me.DGV_INVENTORY.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.DGV_INVENTORY.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_INVENTORY.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_INVENTORY.DisplayLayout.Override.AllowRowSummaries = Infragistics.Win.UltraWinGrid.AllowRowSummaries.BasedOnDataType
        Me.DGV_INVENTORY.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Appearance53.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DGV_INVENTORY.DisplayLayout.Override.CellAppearance = Appearance53
        Me.DGV_INVENTORY.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DGV_INVENTORY.DisplayLayout.Override.CellPadding = 0
        Appearance54.TextHAlignAsString = "Center"
        Me.DGV_INVENTORY.DisplayLayout.Override.HeaderAppearance = Appearance54
        Me.DGV_INVENTORY.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DGV_INVENTORY.DisplayLayout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
        Me.DGV_INVENTORY.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_INVENTORY.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DGV_INVENTORY.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DGV_INVENTORY.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.DGV_INVENTORY.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DGV_INVENTORY.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_INVENTORY.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_INVENTORY.Location = New System.Drawing.Point(0, 45)
        Me.DGV_INVENTORY.Name = "DGV_INVENTORY"
        Me.DGV_INVENTORY.Size = New System.Drawing.Size(1382, 322)
        Me.DGV_INVENTORY.TabIndex = 0
        Me.DGV_INVENTORY.Text = "Inventory"
        'T_INV_BACKDATEDBindingSource
        Me.T_INV_BACKDATEDBindingSource.DataMember = "T_INV_BACKDATED"
        Me.T_INV_BACKDATEDBindingSource.DataSource = Me.DsInventory
        'DsInventory
        Me.DsInventory.DataSetName = "DsInventory"
        Me.DsInventory.EnforceConstraints = False
        Me.DsInventory.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        'UltraSplitter1
        Me.UltraSplitter1.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.UltraSplitter1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.UltraSplitter1.Location = New System.Drawing.Point(0, 367)
        Me.UltraSplitter1.Name = "UltraSplitter1"
        Me.UltraSplitter1.RestoreExtent = 260
        Me.UltraSplitter1.Size = New System.Drawing.Size(1382, 10)
        Me.UltraSplitter1.TabIndex = 132
        'PanelCharts
        Me.PanelCharts.ClientArea.Controls.Add(Me.ElementHostWpf)
        Me.PanelCharts.DataBindings.Add(New System.Windows.Forms.Binding("Size", My.MySettings.Default, "InventoryPanelChartsSize", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.PanelCharts.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelCharts.Location = New System.Drawing.Point(0, 377)
        Me.PanelCharts.Name = "PanelCharts"
        Me.PanelCharts.Size = My.MySettings.Default.InventoryPanelChartsSize
        Me.PanelCharts.TabIndex = 133
        'ElementHostWpf
        Me.ElementHostWpf.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ElementHostWpf.Location = New System.Drawing.Point(0, 0)
        Me.ElementHostWpf.Name = "ElementHostWpf"
        Me.ElementHostWpf.Size = New System.Drawing.Size(1382, 146)
        Me.InboxControlStyler1.SetStyleSettings(Me.ElementHostWpf, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.ElementHostWpf.TabIndex = 103
        Me.ElementHostWpf.Text = "ElementHostWpf"
        Me.ElementHostWpf.Child = Me.InvTransHistoryChart1
        'UltraPanel2
        'UltraPanel2.ClientArea
        Me.UltraPanel2.ClientArea.Controls.Add(Me.BtnDashboard)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.BtnContextMenu)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.BtnShowGridHorizontalScrollBar)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.Btn_ALLOW_PIN_COL)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.BtnRemoveFilters)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.LblStdCostSource)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.OP_STD_COST_SOURCE)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.LBL_TOT_ROWS_DGV_INVENTORY)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.CHK_LOAD_ADDITIONAL_PART_INFO)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.BtnResetGridLayout)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.PanelConsumption)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.Lbl_now_doing)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.BtnQuickPrintDGV_INVENTORY)
        Me.UltraPanel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.UltraPanel2.Location = New System.Drawing.Point(0, 0)
        Me.UltraPanel2.Name = "UltraPanel2"
        Me.UltraPanel2.Size = New System.Drawing.Size(1382, 45)
        Me.UltraPanel2.TabIndex = 131
        'BtnDashboard
        Me.BtnDashboard.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnDashboard.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnDashboard.Location = New System.Drawing.Point(1305, 9)
        Me.BtnDashboard.Name = "BtnDashboard"
        Me.BtnDashboard.Size = New System.Drawing.Size(66, 24)
        Me.BtnDashboard.TabIndex = 145
        Me.BtnDashboard.Text = "Dashboard"
        UltraToolTipInfo20.ToolTipText = "Reset Grid Layout (display default/common columns)"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.BtnDashboard, UltraToolTipInfo20)
        'BtnContextMenu
        Me.BtnContextMenu.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnContextMenu.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnContextMenu.Location = New System.Drawing.Point(1261, 9)
        Me.BtnContextMenu.Name = "BtnContextMenu"
        Me.BtnContextMenu.Size = New System.Drawing.Size(38, 24)
        Me.BtnContextMenu.TabIndex = 144
        Me.BtnContextMenu.Text = "Menu"
        UltraToolTipInfo16.ToolTipText = "Shows the Context Menu for the Grid"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.BtnContextMenu, UltraToolTipInfo16)
        'BtnShowGridHorizontalScrollBar
        Me.BtnShowGridHorizontalScrollBar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance30.Image = My.Resources.Resources.ScrollBar
        Me.BtnShowGridHorizontalScrollBar.Appearance = Appearance30
        Me.BtnShowGridHorizontalScrollBar.Location = New System.Drawing.Point(1144, 9)
        Me.BtnShowGridHorizontalScrollBar.Name = "BtnShowGridHorizontalScrollBar"
        Me.BtnShowGridHorizontalScrollBar.Size = New System.Drawing.Size(24, 24)
        Me.BtnShowGridHorizontalScrollBar.TabIndex = 143
        UltraToolTipInfo15.ToolTipText = "Show/Hide Grid's horizontal scroll bar"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.BtnShowGridHorizontalScrollBar, UltraToolTipInfo15)
        'Btn_ALLOW_PIN_COL
        Me.Btn_ALLOW_PIN_COL.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance3.Image = My.Resources.Resources.Freeze_Columns
        Me.Btn_ALLOW_PIN_COL.Appearance = Appearance3
        Me.Btn_ALLOW_PIN_COL.Location = New System.Drawing.Point(1171, 9)
        Me.Btn_ALLOW_PIN_COL.Name = "Btn_ALLOW_PIN_COL"
        Me.Btn_ALLOW_PIN_COL.Size = New System.Drawing.Size(24, 24)
        Me.Btn_ALLOW_PIN_COL.TabIndex = 142
        UltraToolTipInfo17.ToolTipText = "Allow Freezing columns"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.Btn_ALLOW_PIN_COL, UltraToolTipInfo17)
        'BtnRemoveFilters
        Me.BtnRemoveFilters.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance29.Image = My.Resources.Resources.FilterRemove
        Me.BtnRemoveFilters.Appearance = Appearance29
        Me.BtnRemoveFilters.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnRemoveFilters.Location = New System.Drawing.Point(1114, 9)
        Me.BtnRemoveFilters.Name = "BtnRemoveFilters"
        Me.BtnRemoveFilters.Size = New System.Drawing.Size(24, 24)
        Me.BtnRemoveFilters.TabIndex = 133
        UltraToolTipInfo14.ToolTipText = "Remove Filters"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.BtnRemoveFilters, UltraToolTipInfo14)
        'LblStdCostSource
        Me.LblStdCostSource.AutoSize = True
        Me.LblStdCostSource.BackColor = System.Drawing.Color.Transparent
        Me.LblStdCostSource.Location = New System.Drawing.Point(813, 15)
        Me.LblStdCostSource.Name = "LblStdCostSource"
        Me.LblStdCostSource.Size = New System.Drawing.Size(71, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LblStdCostSource, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LblStdCostSource.TabIndex = 132
        Me.LblStdCostSource.Text = "Cost Source: "
        Me.LblStdCostSource.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'OP_STD_COST_SOURCE
        Me.OP_STD_COST_SOURCE.BackColor = System.Drawing.Color.Transparent
        Me.OP_STD_COST_SOURCE.BackColorInternal = System.Drawing.Color.Transparent
        Me.OP_STD_COST_SOURCE.BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded4
        Me.OP_STD_COST_SOURCE.CheckedIndex = My.MySettings.Default.OP_STD_COST_SOURCE_CHKED_ITEM
        Me.OP_STD_COST_SOURCE.DataBindings.Add(New System.Windows.Forms.Binding("CheckedIndex", My.MySettings.Default, "OP_STD_COST_SOURCE_CHKED_ITEM", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.OP_STD_COST_SOURCE.ItemOrigin = New System.Drawing.Point(5, 3)
        ValueListItem4.DataValue = "Part Maintenance"
        ValueListItem4.DisplayText = "Part Maintenance"
        ValueListItem5.CheckState = System.Windows.Forms.CheckState.Checked
        ValueListItem5.DataValue = "Inventory Trx"
        ValueListItem5.DisplayText = "Inventory Trx"
        Me.OP_STD_COST_SOURCE.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem4, ValueListItem5})
        Me.OP_STD_COST_SOURCE.Location = New System.Drawing.Point(888, 10)
        Me.OP_STD_COST_SOURCE.Name = "OP_STD_COST_SOURCE"
        Me.OP_STD_COST_SOURCE.Size = New System.Drawing.Size(211, 23)
        Me.OP_STD_COST_SOURCE.TabIndex = 131
        Me.OP_STD_COST_SOURCE.Text = "Inventory Trx"
        UltraToolTipInfo18.ToolTipText = "Source of cost used in the valuation"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.OP_STD_COST_SOURCE, UltraToolTipInfo18)
        'LBL_TOT_ROWS_DGV_INVENTORY
        Me.LBL_TOT_ROWS_DGV_INVENTORY.AutoSize = True
        Me.LBL_TOT_ROWS_DGV_INVENTORY.BackColor = System.Drawing.Color.Transparent
        Me.LBL_TOT_ROWS_DGV_INVENTORY.Location = New System.Drawing.Point(7, 25)
        Me.LBL_TOT_ROWS_DGV_INVENTORY.Name = "LBL_TOT_ROWS_DGV_INVENTORY"
        Me.LBL_TOT_ROWS_DGV_INVENTORY.Size = New System.Drawing.Size(59, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LBL_TOT_ROWS_DGV_INVENTORY, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LBL_TOT_ROWS_DGV_INVENTORY.TabIndex = 80
        Me.LBL_TOT_ROWS_DGV_INVENTORY.Text = "Total rows:"
        'CHK_LOAD_ADDITIONAL_PART_INFO
        Me.CHK_LOAD_ADDITIONAL_PART_INFO.AutoSize = True
        Me.CHK_LOAD_ADDITIONAL_PART_INFO.BackColor = System.Drawing.Color.Transparent
        Me.CHK_LOAD_ADDITIONAL_PART_INFO.BackColorInternal = System.Drawing.Color.Transparent
        Me.CHK_LOAD_ADDITIONAL_PART_INFO.Location = New System.Drawing.Point(140, 14)
        Me.CHK_LOAD_ADDITIONAL_PART_INFO.Name = "CHK_LOAD_ADDITIONAL_PART_INFO"
        Me.CHK_LOAD_ADDITIONAL_PART_INFO.Size = New System.Drawing.Size(148, 17)
        Me.CHK_LOAD_ADDITIONAL_PART_INFO.TabIndex = 2
        Me.CHK_LOAD_ADDITIONAL_PART_INFO.Text = "Show Additional Part info"
        UltraToolTipInfo1.ToolTipTextStyle = Infragistics.Win.ToolTipTextStyle.Formatted
        Me.UltraToolTipManager1.SetUltraToolTip(Me.CHK_LOAD_ADDITIONAL_PART_INFO, UltraToolTipInfo1)
        'BtnResetGridLayout
        Me.BtnResetGridLayout.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance85.Image = My.Resources.Resources.Layouts
        Me.BtnResetGridLayout.Appearance = Appearance85
        Me.BtnResetGridLayout.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnResetGridLayout.Location = New System.Drawing.Point(1201, 9)
        Me.BtnResetGridLayout.Name = "BtnResetGridLayout"
        Me.BtnResetGridLayout.Size = New System.Drawing.Size(24, 24)
        Me.BtnResetGridLayout.TabIndex = 130
        UltraToolTipInfo3.ToolTipText = "Reset Grid Layout (display default/common columns)"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.BtnResetGridLayout, UltraToolTipInfo3)
        'PanelConsumption
        'PanelConsumption.ClientArea
        Me.PanelConsumption.ClientArea.Controls.Add(Me.LBL_MAT_CONSU_END)
        Me.PanelConsumption.ClientArea.Controls.Add(Me.LBL_MAT_CONSU_START)
        Me.PanelConsumption.ClientArea.Controls.Add(Me.DT_START_MAT_CONSUMPTION)
        Me.PanelConsumption.ClientArea.Controls.Add(Me.DT_END_MAT_CONSUMPTION)
        Me.PanelConsumption.ClientArea.Controls.Add(Me.CHK_MATERIAL_CONSUMPTION)
        Me.PanelConsumption.Location = New System.Drawing.Point(298, 8)
        Me.PanelConsumption.Name = "PanelConsumption"
        Me.PanelConsumption.Size = New System.Drawing.Size(501, 28)
        Me.PanelConsumption.TabIndex = 3
        'LBL_MAT_CONSU_END
        Me.LBL_MAT_CONSU_END.AutoSize = True
        Me.LBL_MAT_CONSU_END.BackColor = System.Drawing.Color.Transparent
        Me.LBL_MAT_CONSU_END.Location = New System.Drawing.Point(349, 8)
        Me.LBL_MAT_CONSU_END.Name = "LBL_MAT_CONSU_END"
        Me.LBL_MAT_CONSU_END.Size = New System.Drawing.Size(55, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LBL_MAT_CONSU_END, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LBL_MAT_CONSU_END.TabIndex = 97
        Me.LBL_MAT_CONSU_END.Text = "End Date:"
        'LBL_MAT_CONSU_START
        Me.LBL_MAT_CONSU_START.AutoSize = True
        Me.LBL_MAT_CONSU_START.BackColor = System.Drawing.Color.Transparent
        Me.LBL_MAT_CONSU_START.Location = New System.Drawing.Point(191, 8)
        Me.LBL_MAT_CONSU_START.Name = "LBL_MAT_CONSU_START"
        Me.LBL_MAT_CONSU_START.Size = New System.Drawing.Size(58, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LBL_MAT_CONSU_START, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LBL_MAT_CONSU_START.TabIndex = 96
        Me.LBL_MAT_CONSU_START.Text = "Start Date:"
        'DT_START_MAT_CONSUMPTION
        Me.DT_START_MAT_CONSUMPTION.DateButtons.Add(DateButton1)
        Me.DT_START_MAT_CONSUMPTION.Location = New System.Drawing.Point(253, 4)
        Me.DT_START_MAT_CONSUMPTION.Name = "DT_START_MAT_CONSUMPTION"
        Me.DT_START_MAT_CONSUMPTION.NonAutoSizeHeight = 21
        Me.DT_START_MAT_CONSUMPTION.Size = New System.Drawing.Size(86, 21)
        Me.DT_START_MAT_CONSUMPTION.TabIndex = 95
        Me.DT_START_MAT_CONSUMPTION.Value = New Date(2021, 8, 5, 0, 0, 0, 0)
        'DT_END_MAT_CONSUMPTION
        Me.DT_END_MAT_CONSUMPTION.DateButtons.Add(DateButton2)
        Me.DT_END_MAT_CONSUMPTION.Location = New System.Drawing.Point(408, 4)
        Me.DT_END_MAT_CONSUMPTION.Name = "DT_END_MAT_CONSUMPTION"
        Me.DT_END_MAT_CONSUMPTION.NonAutoSizeHeight = 21
        Me.DT_END_MAT_CONSUMPTION.Size = New System.Drawing.Size(86, 21)
        Me.DT_END_MAT_CONSUMPTION.TabIndex = 94
        Me.DT_END_MAT_CONSUMPTION.Value = New Date(2021, 8, 5, 0, 0, 0, 0)
        'CHK_MATERIAL_CONSUMPTION
        Me.CHK_MATERIAL_CONSUMPTION.BackColor = System.Drawing.Color.Transparent
        Me.CHK_MATERIAL_CONSUMPTION.BackColorInternal = System.Drawing.Color.Transparent
        Me.CHK_MATERIAL_CONSUMPTION.Location = New System.Drawing.Point(6, 5)
        Me.CHK_MATERIAL_CONSUMPTION.Name = "CHK_MATERIAL_CONSUMPTION"
        Me.CHK_MATERIAL_CONSUMPTION.Size = New System.Drawing.Size(185, 20)
        Me.CHK_MATERIAL_CONSUMPTION.TabIndex = 0
        Me.CHK_MATERIAL_CONSUMPTION.Text = "Calculate Material Consumption"
        UltraToolTipInfo7.ToolTipText = "  "
        UltraToolTipInfo7.ToolTipTextStyle = Infragistics.Win.ToolTipTextStyle.Formatted
        Me.UltraToolTipManager1.SetUltraToolTip(Me.CHK_MATERIAL_CONSUMPTION, UltraToolTipInfo7)
        'Lbl_now_doing
        Me.Lbl_now_doing.AutoSize = True
        Me.Lbl_now_doing.BackColor = System.Drawing.Color.Transparent
        Me.Lbl_now_doing.Location = New System.Drawing.Point(10, 8)
        Me.Lbl_now_doing.Name = "Lbl_now_doing"
        Me.Lbl_now_doing.Size = New System.Drawing.Size(10, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Lbl_now_doing, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Lbl_now_doing.TabIndex = 81
        Me.Lbl_now_doing.Text = "-"
        'BtnQuickPrintDGV_INVENTORY
        Me.BtnQuickPrintDGV_INVENTORY.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance8.FontData.SizeInPoints = 8.0!
        Appearance8.Image = My.Resources.Resources.Printer
        Me.BtnQuickPrintDGV_INVENTORY.Appearance = Appearance8
        Me.BtnQuickPrintDGV_INVENTORY.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnQuickPrintDGV_INVENTORY.Location = New System.Drawing.Point(1231, 9)
        Me.BtnQuickPrintDGV_INVENTORY.Name = "BtnQuickPrintDGV_INVENTORY"
        Me.BtnQuickPrintDGV_INVENTORY.Size = New System.Drawing.Size(24, 24)
        Me.BtnQuickPrintDGV_INVENTORY.TabIndex = 1
        'UltraTabPageControl2
        Me.UltraTabPageControl2.Controls.Add(Me.Lab_NO_DATA)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraChart1)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraPanel1)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(1382, 523)
        'Lab_NO_DATA
        Me.Lab_NO_DATA.AutoSize = True
        Me.Lab_NO_DATA.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lab_NO_DATA.ForeColor = System.Drawing.Color.CornflowerBlue
        Me.Lab_NO_DATA.Location = New System.Drawing.Point(560, 77)
        Me.Lab_NO_DATA.Name = "Lab_NO_DATA"
        Me.Lab_NO_DATA.Size = New System.Drawing.Size(248, 29)
        Me.InboxControlStyler1.SetStyleSettings(Me.Lab_NO_DATA, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Lab_NO_DATA.TabIndex = 9
        Me.Lab_NO_DATA.Text = "Refresh Data \ Chart"
        'UltraChart1
        Me.UltraChart1.Axis.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(220, Byte), Integer))
        PaintElement1.ElementType = Infragistics.UltraChart.Shared.Styles.PaintElementType.None
        PaintElement1.Fill = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.UltraChart1.Axis.PE = PaintElement1
        Me.UltraChart1.Axis.X.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.UltraChart1.Axis.X.Labels.FontColor = System.Drawing.Color.DimGray
        Me.UltraChart1.Axis.X.Labels.HorizontalAlign = System.Drawing.StringAlignment.[Near]
        Me.UltraChart1.Axis.X.Labels.ItemFormatString = ""
        Me.UltraChart1.Axis.X.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.UltraChart1.Axis.X.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.Horizontal
        Me.UltraChart1.Axis.X.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.UltraChart1.Axis.X.Labels.SeriesLabels.FontColor = System.Drawing.Color.DimGray
        Me.UltraChart1.Axis.X.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Center
        Me.UltraChart1.Axis.X.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.UltraChart1.Axis.X.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.UltraChart1.Axis.X.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.UltraChart1.Axis.X.Labels.SeriesLabels.Visible = True
        Me.UltraChart1.Axis.X.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.UltraChart1.Axis.X.Labels.Visible = True
        Me.UltraChart1.Axis.X.LineThickness = 1
        Me.UltraChart1.Axis.X.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.UltraChart1.Axis.X.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.UltraChart1.Axis.X.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.UltraChart1.Axis.X.MajorGridLines.Visible = True
        Me.UltraChart1.Axis.X.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.UltraChart1.Axis.X.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.UltraChart1.Axis.X.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.UltraChart1.Axis.X.MinorGridLines.Visible = False
        Me.UltraChart1.Axis.X.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
        Me.UltraChart1.Axis.X.Visible = True
        Me.UltraChart1.Axis.X2.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.UltraChart1.Axis.X2.Labels.FontColor = System.Drawing.Color.Gray
        Me.UltraChart1.Axis.X2.Labels.HorizontalAlign = System.Drawing.StringAlignment.Far
        Me.UltraChart1.Axis.X2.Labels.ItemFormatString = "<ITEM_LABEL>"
        Me.UltraChart1.Axis.X2.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.UltraChart1.Axis.X2.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.Horizontal
        Me.UltraChart1.Axis.X2.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.UltraChart1.Axis.X2.Labels.SeriesLabels.FontColor = System.Drawing.Color.Gray
        Me.UltraChart1.Axis.X2.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Center
        Me.UltraChart1.Axis.X2.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.UltraChart1.Axis.X2.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.UltraChart1.Axis.X2.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.UltraChart1.Axis.X2.Labels.SeriesLabels.Visible = True
        Me.UltraChart1.Axis.X2.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.UltraChart1.Axis.X2.Labels.Visible = False
        Me.UltraChart1.Axis.X2.LineThickness = 1
        Me.UltraChart1.Axis.X2.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.UltraChart1.Axis.X2.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.UltraChart1.Axis.X2.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.UltraChart1.Axis.X2.MajorGridLines.Visible = True
        Me.UltraChart1.Axis.X2.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.UltraChart1.Axis.X2.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.UltraChart1.Axis.X2.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.UltraChart1.Axis.X2.MinorGridLines.Visible = False
        Me.UltraChart1.Axis.X2.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
        Me.UltraChart1.Axis.X2.Visible = False
        Me.UltraChart1.Axis.Y.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.UltraChart1.Axis.Y.Labels.FontColor = System.Drawing.Color.DimGray
        Me.UltraChart1.Axis.Y.Labels.HorizontalAlign = System.Drawing.StringAlignment.Far
        Me.UltraChart1.Axis.Y.Labels.ItemFormatString = "<DATA_VALUE:00.##>"
        Me.UltraChart1.Axis.Y.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.UltraChart1.Axis.Y.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.UltraChart1.Axis.Y.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.UltraChart1.Axis.Y.Labels.SeriesLabels.FontColor = System.Drawing.Color.DimGray
        Me.UltraChart1.Axis.Y.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Center
        Me.UltraChart1.Axis.Y.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.UltraChart1.Axis.Y.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.Horizontal
        Me.UltraChart1.Axis.Y.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.UltraChart1.Axis.Y.Labels.SeriesLabels.Visible = True
        Me.UltraChart1.Axis.Y.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.UltraChart1.Axis.Y.Labels.Visible = True
        Me.UltraChart1.Axis.Y.LineThickness = 1
        Me.UltraChart1.Axis.Y.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.UltraChart1.Axis.Y.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.UltraChart1.Axis.Y.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.UltraChart1.Axis.Y.MajorGridLines.Visible = True
        Me.UltraChart1.Axis.Y.Margin.Near.Value = 1.8181818181818181R
        Me.UltraChart1.Axis.Y.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.UltraChart1.Axis.Y.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.UltraChart1.Axis.Y.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.UltraChart1.Axis.Y.MinorGridLines.Visible = False
        Me.UltraChart1.Axis.Y.TickmarkInterval = 40.0R
        Me.UltraChart1.Axis.Y.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
        Me.UltraChart1.Axis.Y.Visible = True
        Me.UltraChart1.Axis.Y2.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.UltraChart1.Axis.Y2.Labels.FontColor = System.Drawing.Color.Gray
        Me.UltraChart1.Axis.Y2.Labels.HorizontalAlign = System.Drawing.StringAlignment.[Near]
        Me.UltraChart1.Axis.Y2.Labels.ItemFormatString = "<DATA_VALUE:00.##>"
        Me.UltraChart1.Axis.Y2.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.UltraChart1.Axis.Y2.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.UltraChart1.Axis.Y2.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.UltraChart1.Axis.Y2.Labels.SeriesLabels.FontColor = System.Drawing.Color.Gray
        Me.UltraChart1.Axis.Y2.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Center
        Me.UltraChart1.Axis.Y2.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.UltraChart1.Axis.Y2.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.Horizontal
        Me.UltraChart1.Axis.Y2.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.UltraChart1.Axis.Y2.Labels.SeriesLabels.Visible = True
        Me.UltraChart1.Axis.Y2.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.UltraChart1.Axis.Y2.Labels.Visible = False
        Me.UltraChart1.Axis.Y2.LineThickness = 1
        Me.UltraChart1.Axis.Y2.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.UltraChart1.Axis.Y2.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.UltraChart1.Axis.Y2.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.UltraChart1.Axis.Y2.MajorGridLines.Visible = True
        Me.UltraChart1.Axis.Y2.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.UltraChart1.Axis.Y2.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.UltraChart1.Axis.Y2.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.UltraChart1.Axis.Y2.MinorGridLines.Visible = False
        Me.UltraChart1.Axis.Y2.TickmarkInterval = 40.0R
        Me.UltraChart1.Axis.Y2.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
        Me.UltraChart1.Axis.Y2.Visible = False
        Me.UltraChart1.Axis.Z.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.UltraChart1.Axis.Z.Labels.FontColor = System.Drawing.Color.DimGray
        Me.UltraChart1.Axis.Z.Labels.HorizontalAlign = System.Drawing.StringAlignment.[Near]
        Me.UltraChart1.Axis.Z.Labels.ItemFormatString = ""
        Me.UltraChart1.Axis.Z.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.UltraChart1.Axis.Z.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.UltraChart1.Axis.Z.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.UltraChart1.Axis.Z.Labels.SeriesLabels.FontColor = System.Drawing.Color.DimGray
        Me.UltraChart1.Axis.Z.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Center
        Me.UltraChart1.Axis.Z.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.UltraChart1.Axis.Z.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.UltraChart1.Axis.Z.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.UltraChart1.Axis.Z.Labels.SeriesLabels.Visible = True
        Me.UltraChart1.Axis.Z.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.UltraChart1.Axis.Z.Labels.Visible = True
        Me.UltraChart1.Axis.Z.LineThickness = 1
        Me.UltraChart1.Axis.Z.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.UltraChart1.Axis.Z.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.UltraChart1.Axis.Z.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.UltraChart1.Axis.Z.MajorGridLines.Visible = True
        Me.UltraChart1.Axis.Z.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.UltraChart1.Axis.Z.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.UltraChart1.Axis.Z.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.UltraChart1.Axis.Z.MinorGridLines.Visible = False
        Me.UltraChart1.Axis.Z.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
        Me.UltraChart1.Axis.Z.Visible = False
        Me.UltraChart1.Axis.Z2.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.UltraChart1.Axis.Z2.Labels.FontColor = System.Drawing.Color.Gray
        Me.UltraChart1.Axis.Z2.Labels.HorizontalAlign = System.Drawing.StringAlignment.[Near]
        Me.UltraChart1.Axis.Z2.Labels.ItemFormatString = ""
        Me.UltraChart1.Axis.Z2.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.UltraChart1.Axis.Z2.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.UltraChart1.Axis.Z2.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.UltraChart1.Axis.Z2.Labels.SeriesLabels.FontColor = System.Drawing.Color.Gray
        Me.UltraChart1.Axis.Z2.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Center
        Me.UltraChart1.Axis.Z2.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.UltraChart1.Axis.Z2.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.UltraChart1.Axis.Z2.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.UltraChart1.Axis.Z2.Labels.SeriesLabels.Visible = True
        Me.UltraChart1.Axis.Z2.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.UltraChart1.Axis.Z2.Labels.Visible = False
        Me.UltraChart1.Axis.Z2.LineThickness = 1
        Me.UltraChart1.Axis.Z2.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.UltraChart1.Axis.Z2.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.UltraChart1.Axis.Z2.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.UltraChart1.Axis.Z2.MajorGridLines.Visible = True
        Me.UltraChart1.Axis.Z2.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.UltraChart1.Axis.Z2.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.UltraChart1.Axis.Z2.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.UltraChart1.Axis.Z2.MinorGridLines.Visible = False
        Me.UltraChart1.Axis.Z2.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
        Me.UltraChart1.Axis.Z2.Visible = False
        Me.UltraChart1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.UltraChart1.ColorModel.AlphaLevel = CType(150, Byte)
        Me.UltraChart1.ColorModel.ColorBegin = System.Drawing.Color.Pink
        Me.UltraChart1.ColorModel.ColorEnd = System.Drawing.Color.DarkRed
        Me.UltraChart1.ColorModel.ModelStyle = Infragistics.UltraChart.Shared.Styles.ColorModels.CustomLinear
        ChartTextAppearance1.ChartTextFont = New System.Drawing.Font("Arial", 7.0!)
        ChartTextAppearance1.ClipText = False
        ChartTextAppearance1.Column = -2
        ChartTextAppearance1.ItemFormatString = "<DATA_VALUE:00.00>"
        ChartTextAppearance1.Row = -2
        ChartTextAppearance1.Visible = True
        ColumnChartAppearance1.ChartText.Add(ChartTextAppearance1)
        Me.UltraChart1.ColumnChart = ColumnChartAppearance1
        Me.UltraChart1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraChart1.Effects.Effects.Add(GradientEffect4)
        Me.UltraChart1.Location = New System.Drawing.Point(0, 65)
        Me.UltraChart1.Name = "UltraChart1"
        Me.UltraChart1.Size = New System.Drawing.Size(1382, 458)
        Me.UltraChart1.TabIndex = 2
        Me.UltraChart1.TitleBottom.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.UltraChart1.TitleBottom.HorizontalAlign = System.Drawing.StringAlignment.Center
        Me.UltraChart1.Tooltips.HighlightFillColor = System.Drawing.Color.DimGray
        Me.UltraChart1.Tooltips.HighlightOutlineColor = System.Drawing.Color.DarkGray
        'UltraPanel1
        Appearance31.BackColor = System.Drawing.Color.Transparent
        Me.UltraPanel1.Appearance = Appearance31
        'UltraPanel1.ClientArea
        Me.UltraPanel1.ClientArea.Controls.Add(Me.CMBO_CHART_GROUPEDBY)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.CHK_ADDIOTIONAL_CHART_CONTROLS)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Label1)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.PANEL_CHART_CONTROL)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.CMBO_CHART_TYPE)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Label7)
        Me.UltraPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.UltraPanel1.Location = New System.Drawing.Point(0, 0)
        Me.UltraPanel1.Name = "UltraPanel1"
        Me.UltraPanel1.Size = New System.Drawing.Size(1382, 65)
        Me.UltraPanel1.TabIndex = 10
        'CMBO_CHART_GROUPEDBY
        Me.CMBO_CHART_GROUPEDBY.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.VisualStudio2005
        Me.CMBO_CHART_GROUPEDBY.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        ValueListItem1.DataValue = "Commodity"
        ValueListItem1.DisplayText = "Commodity"
        ValueListItem2.DataValue = "Product Code"
        ValueListItem2.DisplayText = "Product Code"
        ValueListItem3.DataValue = "Warehouse"
        ValueListItem3.DisplayText = "Warehouse"
        Me.CMBO_CHART_GROUPEDBY.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3})
        Me.CMBO_CHART_GROUPEDBY.Location = New System.Drawing.Point(70, 13)
        Me.CMBO_CHART_GROUPEDBY.Name = "CMBO_CHART_GROUPEDBY"
        Me.CMBO_CHART_GROUPEDBY.Size = New System.Drawing.Size(101, 21)
        Me.CMBO_CHART_GROUPEDBY.TabIndex = 3
        Me.CMBO_CHART_GROUPEDBY.Text = "Commodity"
        'CHK_ADDIOTIONAL_CHART_CONTROLS
        Me.CHK_ADDIOTIONAL_CHART_CONTROLS.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance33.ImageHAlign = Infragistics.Win.HAlign.Left
        Me.CHK_ADDIOTIONAL_CHART_CONTROLS.Appearance = Appearance33
        Me.CHK_ADDIOTIONAL_CHART_CONTROLS.BackColor = System.Drawing.Color.Transparent
        Me.CHK_ADDIOTIONAL_CHART_CONTROLS.BackColorInternal = System.Drawing.Color.Transparent
        Me.CHK_ADDIOTIONAL_CHART_CONTROLS.Location = New System.Drawing.Point(835, 13)
        Me.CHK_ADDIOTIONAL_CHART_CONTROLS.Name = "CHK_ADDIOTIONAL_CHART_CONTROLS"
        Me.CHK_ADDIOTIONAL_CHART_CONTROLS.Size = New System.Drawing.Size(166, 20)
        Me.CHK_ADDIOTIONAL_CHART_CONTROLS.TabIndex = 8
        Me.CHK_ADDIOTIONAL_CHART_CONTROLS.Text = "Additional Chart controls"
        'Label1
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(11, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Graph by:"
        'PANEL_CHART_CONTROL
        Me.PANEL_CHART_CONTROL.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        'PANEL_CHART_CONTROL.ClientArea
        Me.PANEL_CHART_CONTROL.ClientArea.Controls.Add(Me.LabelScale)
        Me.PANEL_CHART_CONTROL.ClientArea.Controls.Add(Me.LabelY)
        Me.PANEL_CHART_CONTROL.ClientArea.Controls.Add(Me.LabelZ)
        Me.PANEL_CHART_CONTROL.ClientArea.Controls.Add(Me.LabelX)
        Me.PANEL_CHART_CONTROL.ClientArea.Controls.Add(Me.TrackBarScale)
        Me.PANEL_CHART_CONTROL.ClientArea.Controls.Add(Me.TrackBarZ)
        Me.PANEL_CHART_CONTROL.ClientArea.Controls.Add(Me.trackBarX)
        Me.PANEL_CHART_CONTROL.ClientArea.Controls.Add(Me.TrackBarY)
        Me.PANEL_CHART_CONTROL.Location = New System.Drawing.Point(1007, 8)
        Me.PANEL_CHART_CONTROL.Name = "PANEL_CHART_CONTROL"
        Me.PANEL_CHART_CONTROL.Size = New System.Drawing.Size(367, 51)
        Me.PANEL_CHART_CONTROL.TabIndex = 7
        'LabelScale
        Me.LabelScale.AutoSize = True
        Me.LabelScale.Location = New System.Drawing.Point(298, 27)
        Me.LabelScale.Name = "LabelScale"
        Me.LabelScale.Size = New System.Drawing.Size(34, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LabelScale, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LabelScale.TabIndex = 15
        Me.LabelScale.Text = "Scale"
        'LabelY
        Me.LabelY.AutoSize = True
        Me.LabelY.Location = New System.Drawing.Point(109, 27)
        Me.LabelY.Name = "LabelY"
        Me.LabelY.Size = New System.Drawing.Size(52, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LabelY, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LabelY.TabIndex = 14
        Me.LabelY.Text = "Y rotation"
        'LabelZ
        Me.LabelZ.AutoSize = True
        Me.LabelZ.Location = New System.Drawing.Point(205, 27)
        Me.LabelZ.Name = "LabelZ"
        Me.LabelZ.Size = New System.Drawing.Size(52, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LabelZ, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LabelZ.TabIndex = 13
        Me.LabelZ.Text = "Z rotation"
        'LabelX
        Me.LabelX.AutoSize = True
        Me.LabelX.Location = New System.Drawing.Point(23, 27)
        Me.LabelX.Name = "LabelX"
        Me.LabelX.Size = New System.Drawing.Size(52, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LabelX, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LabelX.TabIndex = 12
        Me.LabelX.Text = "X rotation"
        'TrackBarScale
        Me.TrackBarScale.Location = New System.Drawing.Point(274, 3)
        Me.TrackBarScale.Maximum = 150
        Me.TrackBarScale.Minimum = 20
        Me.TrackBarScale.Name = "TrackBarScale"
        Me.TrackBarScale.Size = New System.Drawing.Size(85, 45)
        Me.InboxControlStyler1.SetStyleSettings(Me.TrackBarScale, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.TrackBarScale.TabIndex = 11
        Me.TrackBarScale.TickStyle = System.Windows.Forms.TickStyle.None
        Me.TrackBarScale.Value = 20
        'TrackBarZ
        Me.TrackBarZ.Location = New System.Drawing.Point(185, 3)
        Me.TrackBarZ.Maximum = 180
        Me.TrackBarZ.Minimum = -180
        Me.TrackBarZ.Name = "TrackBarZ"
        Me.TrackBarZ.Size = New System.Drawing.Size(85, 45)
        Me.InboxControlStyler1.SetStyleSettings(Me.TrackBarZ, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.TrackBarZ.TabIndex = 10
        Me.TrackBarZ.TickStyle = System.Windows.Forms.TickStyle.None
        'trackBarX
        Me.trackBarX.Location = New System.Drawing.Point(7, 4)
        Me.trackBarX.Maximum = 180
        Me.trackBarX.Minimum = -180
        Me.trackBarX.Name = "trackBarX"
        Me.trackBarX.Size = New System.Drawing.Size(85, 45)
        Me.InboxControlStyler1.SetStyleSettings(Me.trackBarX, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.trackBarX.TabIndex = 1
        Me.trackBarX.TickStyle = System.Windows.Forms.TickStyle.None
        'TrackBarY
        Me.TrackBarY.Location = New System.Drawing.Point(96, 3)
        Me.TrackBarY.Maximum = 180
        Me.TrackBarY.Minimum = -180
        Me.TrackBarY.Name = "TrackBarY"
        Me.TrackBarY.Size = New System.Drawing.Size(85, 45)
        Me.InboxControlStyler1.SetStyleSettings(Me.TrackBarY, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.TrackBarY.TabIndex = 9
        Me.TrackBarY.TickStyle = System.Windows.Forms.TickStyle.None
        'CMBO_CHART_TYPE
        Me.CMBO_CHART_TYPE.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.VisualStudio2005
        Me.CMBO_CHART_TYPE.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        ValueListItem10.DataValue = "ColumnChart"
        ValueListItem10.DisplayText = "Column"
        ValueListItem9.DataValue = "ColumnChart3D"
        ValueListItem9.DisplayText = "Column 3D"
        ValueListItem8.DataValue = "PieChart"
        ValueListItem8.DisplayText = "Pie"
        ValueListItem7.DataValue = "PieChart3D"
        ValueListItem7.DisplayText = "Pie 3D"
        ValueListItem6.DataValue = "BarChart"
        ValueListItem6.DisplayText = "Bar"
        ValueListItem11.DataValue = "BarChart3D"
        ValueListItem11.DisplayText = "Bar 3D"
        Me.CMBO_CHART_TYPE.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem10, ValueListItem9, ValueListItem8, ValueListItem7, ValueListItem6, ValueListItem11})
        Me.CMBO_CHART_TYPE.Location = New System.Drawing.Point(244, 12)
        Me.CMBO_CHART_TYPE.Name = "CMBO_CHART_TYPE"
        Me.CMBO_CHART_TYPE.Size = New System.Drawing.Size(102, 21)
        Me.CMBO_CHART_TYPE.TabIndex = 5
        Me.CMBO_CHART_TYPE.Text = "Pie 3D"
        'Label7
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(185, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(58, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label7, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Chart type:"
        'UltraTabPageControl3
        Me.UltraTabPageControl3.Controls.Add(Me.CHART_INV_EVOL)
        Me.UltraTabPageControl3.Controls.Add(Me.DGV_INV_EVOLUTION)
        Me.UltraTabPageControl3.Controls.Add(Me.PANEL_INV_EVOLUTION_FILTERS)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(1382, 523)
        'CHART_INV_EVOL
        Me.CHART_INV_EVOL.Axis.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(220, Byte), Integer))
        PaintElement2.ElementType = Infragistics.UltraChart.Shared.Styles.PaintElementType.None
        PaintElement2.Fill = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.CHART_INV_EVOL.Axis.PE = PaintElement2
        Me.CHART_INV_EVOL.Axis.X.Extent = 60
        Me.CHART_INV_EVOL.Axis.X.Labels.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.CHART_INV_EVOL.Axis.X.Labels.FontColor = System.Drawing.Color.DimGray
        Me.CHART_INV_EVOL.Axis.X.Labels.HorizontalAlign = System.Drawing.StringAlignment.Far
        Me.CHART_INV_EVOL.Axis.X.Labels.ItemFormatString = ""
        Me.CHART_INV_EVOL.Axis.X.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalRightFacing
        Me.CHART_INV_EVOL.Axis.X.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.CHART_INV_EVOL.Axis.X.Labels.SeriesLabels.FontColor = System.Drawing.Color.DimGray
        Me.CHART_INV_EVOL.Axis.X.Labels.SeriesLabels.FormatString = "<SERIES_LABEL:d> "
        Me.CHART_INV_EVOL.Axis.X.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Center
        Me.CHART_INV_EVOL.Axis.X.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.CHART_INV_EVOL.Axis.X.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.Custom
        Me.CHART_INV_EVOL.Axis.X.Labels.SeriesLabels.OrientationAngle = 60
        Me.CHART_INV_EVOL.Axis.X.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Near
        Me.CHART_INV_EVOL.Axis.X.Labels.SeriesLabels.Visible = True
        Me.CHART_INV_EVOL.Axis.X.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.CHART_INV_EVOL.Axis.X.Labels.Visible = False
        Me.CHART_INV_EVOL.Axis.X.LineThickness = 1
        Me.CHART_INV_EVOL.Axis.X.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.CHART_INV_EVOL.Axis.X.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.CHART_INV_EVOL.Axis.X.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.CHART_INV_EVOL.Axis.X.MajorGridLines.Visible = True
        Me.CHART_INV_EVOL.Axis.X.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.CHART_INV_EVOL.Axis.X.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.CHART_INV_EVOL.Axis.X.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.CHART_INV_EVOL.Axis.X.MinorGridLines.Visible = False
        Me.CHART_INV_EVOL.Axis.X.TickmarkInterval = 1.0R
        Me.CHART_INV_EVOL.Axis.X.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
        TimeAxisAppearance1.TimeAxisStyle = Infragistics.UltraChart.Shared.Styles.RulerGenre.Continuous
        Me.CHART_INV_EVOL.Axis.X.TimeAxisStyle = TimeAxisAppearance1
        Me.CHART_INV_EVOL.Axis.X.Visible = True
        Me.CHART_INV_EVOL.Axis.X2.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.CHART_INV_EVOL.Axis.X2.Labels.FontColor = System.Drawing.Color.Gray
        Me.CHART_INV_EVOL.Axis.X2.Labels.HorizontalAlign = System.Drawing.StringAlignment.Far
        Me.CHART_INV_EVOL.Axis.X2.Labels.ItemFormatString = "<ITEM_LABEL>"
        Me.CHART_INV_EVOL.Axis.X2.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.CHART_INV_EVOL.Axis.X2.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.Horizontal
        Me.CHART_INV_EVOL.Axis.X2.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.CHART_INV_EVOL.Axis.X2.Labels.SeriesLabels.FontColor = System.Drawing.Color.Gray
        Me.CHART_INV_EVOL.Axis.X2.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Center
        Me.CHART_INV_EVOL.Axis.X2.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.CHART_INV_EVOL.Axis.X2.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.CHART_INV_EVOL.Axis.X2.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.CHART_INV_EVOL.Axis.X2.Labels.SeriesLabels.Visible = True
        Me.CHART_INV_EVOL.Axis.X2.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.CHART_INV_EVOL.Axis.X2.Labels.Visible = False
        Me.CHART_INV_EVOL.Axis.X2.LineThickness = 1
        Me.CHART_INV_EVOL.Axis.X2.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.CHART_INV_EVOL.Axis.X2.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.CHART_INV_EVOL.Axis.X2.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.CHART_INV_EVOL.Axis.X2.MajorGridLines.Visible = True
        Me.CHART_INV_EVOL.Axis.X2.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.CHART_INV_EVOL.Axis.X2.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.CHART_INV_EVOL.Axis.X2.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.CHART_INV_EVOL.Axis.X2.MinorGridLines.Visible = False
        Me.CHART_INV_EVOL.Axis.X2.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
        Me.CHART_INV_EVOL.Axis.X2.Visible = False
        Me.CHART_INV_EVOL.Axis.Y.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.CHART_INV_EVOL.Axis.Y.Labels.FontColor = System.Drawing.Color.DimGray
        Me.CHART_INV_EVOL.Axis.Y.Labels.HorizontalAlign = System.Drawing.StringAlignment.Far
        Me.CHART_INV_EVOL.Axis.Y.Labels.ItemFormatString = "<DATA_VALUE:00.##>"
        Me.CHART_INV_EVOL.Axis.Y.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.CHART_INV_EVOL.Axis.Y.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.CHART_INV_EVOL.Axis.Y.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.CHART_INV_EVOL.Axis.Y.Labels.SeriesLabels.FontColor = System.Drawing.Color.DimGray
        Me.CHART_INV_EVOL.Axis.Y.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Center
        Me.CHART_INV_EVOL.Axis.Y.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.CHART_INV_EVOL.Axis.Y.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.Horizontal
        Me.CHART_INV_EVOL.Axis.Y.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.CHART_INV_EVOL.Axis.Y.Labels.SeriesLabels.Visible = True
        Me.CHART_INV_EVOL.Axis.Y.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.CHART_INV_EVOL.Axis.Y.Labels.Visible = True
        Me.CHART_INV_EVOL.Axis.Y.LineThickness = 1
        Me.CHART_INV_EVOL.Axis.Y.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.CHART_INV_EVOL.Axis.Y.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.CHART_INV_EVOL.Axis.Y.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.CHART_INV_EVOL.Axis.Y.MajorGridLines.Visible = True
        Me.CHART_INV_EVOL.Axis.Y.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.CHART_INV_EVOL.Axis.Y.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.CHART_INV_EVOL.Axis.Y.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.CHART_INV_EVOL.Axis.Y.MinorGridLines.Visible = False
        Me.CHART_INV_EVOL.Axis.Y.TickmarkInterval = 20.0R
        Me.CHART_INV_EVOL.Axis.Y.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
        Me.CHART_INV_EVOL.Axis.Y.Visible = True
        Me.CHART_INV_EVOL.Axis.Y2.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.CHART_INV_EVOL.Axis.Y2.Labels.FontColor = System.Drawing.Color.Gray
        Me.CHART_INV_EVOL.Axis.Y2.Labels.HorizontalAlign = System.Drawing.StringAlignment.[Near]
        Me.CHART_INV_EVOL.Axis.Y2.Labels.ItemFormatString = "<DATA_VALUE:00.##>"
        Me.CHART_INV_EVOL.Axis.Y2.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.CHART_INV_EVOL.Axis.Y2.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.CHART_INV_EVOL.Axis.Y2.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.CHART_INV_EVOL.Axis.Y2.Labels.SeriesLabels.FontColor = System.Drawing.Color.Gray
        Me.CHART_INV_EVOL.Axis.Y2.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Center
        Me.CHART_INV_EVOL.Axis.Y2.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.CHART_INV_EVOL.Axis.Y2.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.Horizontal
        Me.CHART_INV_EVOL.Axis.Y2.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.CHART_INV_EVOL.Axis.Y2.Labels.SeriesLabels.Visible = True
        Me.CHART_INV_EVOL.Axis.Y2.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.CHART_INV_EVOL.Axis.Y2.Labels.Visible = False
        Me.CHART_INV_EVOL.Axis.Y2.LineThickness = 1
        Me.CHART_INV_EVOL.Axis.Y2.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.CHART_INV_EVOL.Axis.Y2.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.CHART_INV_EVOL.Axis.Y2.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.CHART_INV_EVOL.Axis.Y2.MajorGridLines.Visible = True
        Me.CHART_INV_EVOL.Axis.Y2.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.CHART_INV_EVOL.Axis.Y2.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.CHART_INV_EVOL.Axis.Y2.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.CHART_INV_EVOL.Axis.Y2.MinorGridLines.Visible = False
        Me.CHART_INV_EVOL.Axis.Y2.TickmarkInterval = 20.0R
        Me.CHART_INV_EVOL.Axis.Y2.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
        Me.CHART_INV_EVOL.Axis.Y2.Visible = False
        Me.CHART_INV_EVOL.Axis.Z.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.CHART_INV_EVOL.Axis.Z.Labels.FontColor = System.Drawing.Color.DimGray
        Me.CHART_INV_EVOL.Axis.Z.Labels.HorizontalAlign = System.Drawing.StringAlignment.[Near]
        Me.CHART_INV_EVOL.Axis.Z.Labels.ItemFormatString = ""
        Me.CHART_INV_EVOL.Axis.Z.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.CHART_INV_EVOL.Axis.Z.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.CHART_INV_EVOL.Axis.Z.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.CHART_INV_EVOL.Axis.Z.Labels.SeriesLabels.FontColor = System.Drawing.Color.DimGray
        Me.CHART_INV_EVOL.Axis.Z.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Center
        Me.CHART_INV_EVOL.Axis.Z.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.CHART_INV_EVOL.Axis.Z.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.CHART_INV_EVOL.Axis.Z.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.CHART_INV_EVOL.Axis.Z.Labels.SeriesLabels.Visible = True
        Me.CHART_INV_EVOL.Axis.Z.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.CHART_INV_EVOL.Axis.Z.Labels.Visible = True
        Me.CHART_INV_EVOL.Axis.Z.LineThickness = 1
        Me.CHART_INV_EVOL.Axis.Z.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.CHART_INV_EVOL.Axis.Z.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.CHART_INV_EVOL.Axis.Z.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.CHART_INV_EVOL.Axis.Z.MajorGridLines.Visible = True
        Me.CHART_INV_EVOL.Axis.Z.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.CHART_INV_EVOL.Axis.Z.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.CHART_INV_EVOL.Axis.Z.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.CHART_INV_EVOL.Axis.Z.MinorGridLines.Visible = False
        Me.CHART_INV_EVOL.Axis.Z.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
        Me.CHART_INV_EVOL.Axis.Z.Visible = False
        Me.CHART_INV_EVOL.Axis.Z2.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.CHART_INV_EVOL.Axis.Z2.Labels.FontColor = System.Drawing.Color.Gray
        Me.CHART_INV_EVOL.Axis.Z2.Labels.HorizontalAlign = System.Drawing.StringAlignment.[Near]
        Me.CHART_INV_EVOL.Axis.Z2.Labels.ItemFormatString = ""
        Me.CHART_INV_EVOL.Axis.Z2.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.CHART_INV_EVOL.Axis.Z2.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.CHART_INV_EVOL.Axis.Z2.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.CHART_INV_EVOL.Axis.Z2.Labels.SeriesLabels.FontColor = System.Drawing.Color.Gray
        Me.CHART_INV_EVOL.Axis.Z2.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Center
        Me.CHART_INV_EVOL.Axis.Z2.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.CHART_INV_EVOL.Axis.Z2.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.CHART_INV_EVOL.Axis.Z2.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.CHART_INV_EVOL.Axis.Z2.Labels.SeriesLabels.Visible = True
        Me.CHART_INV_EVOL.Axis.Z2.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.CHART_INV_EVOL.Axis.Z2.Labels.Visible = False
        Me.CHART_INV_EVOL.Axis.Z2.LineThickness = 1
        Me.CHART_INV_EVOL.Axis.Z2.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.CHART_INV_EVOL.Axis.Z2.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.CHART_INV_EVOL.Axis.Z2.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.CHART_INV_EVOL.Axis.Z2.MajorGridLines.Visible = True
        Me.CHART_INV_EVOL.Axis.Z2.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.CHART_INV_EVOL.Axis.Z2.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.CHART_INV_EVOL.Axis.Z2.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.CHART_INV_EVOL.Axis.Z2.MinorGridLines.Visible = False
        Me.CHART_INV_EVOL.Axis.Z2.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
        Me.CHART_INV_EVOL.Axis.Z2.Visible = False
        Me.CHART_INV_EVOL.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.CHART_INV_EVOL.ColorModel.AlphaLevel = CType(150, Byte)
        Me.CHART_INV_EVOL.ColorModel.ColorBegin = System.Drawing.Color.Pink
        Me.CHART_INV_EVOL.ColorModel.ColorEnd = System.Drawing.Color.DarkRed
        Me.CHART_INV_EVOL.ColorModel.ModelStyle = Infragistics.UltraChart.Shared.Styles.ColorModels.CustomLinear
        Me.CHART_INV_EVOL.DataSource = Me.INVENTORY_BALANCE_EVOLUTIONBindingSource
        Me.CHART_INV_EVOL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CHART_INV_EVOL.Effects.Effects.Add(GradientEffect5)
        Me.CHART_INV_EVOL.EmptyChartText = "Please Refresh Data"
        Me.CHART_INV_EVOL.Location = New System.Drawing.Point(238, 45)
        Me.CHART_INV_EVOL.Name = "CHART_INV_EVOL"
        Me.CHART_INV_EVOL.Size = New System.Drawing.Size(1144, 478)
        Me.CHART_INV_EVOL.TabIndex = 7
        Me.CHART_INV_EVOL.Tooltips.HighlightFillColor = System.Drawing.Color.DarkRed
        Me.CHART_INV_EVOL.Tooltips.HighlightOutlineColor = System.Drawing.Color.Maroon
        'INVENTORY_BALANCE_EVOLUTIONBindingSource
        Me.INVENTORY_BALANCE_EVOLUTIONBindingSource.DataMember = "INVENTORY_BALANCE_EVOLUTION"
        Me.INVENTORY_BALANCE_EVOLUTIONBindingSource.DataSource = Me.DsInventory
        'DGV_INV_EVOLUTION
        Me.DGV_INV_EVOLUTION.DataSource = Me.INVENTORY_BALANCE_EVOLUTIONBindingSource
        Me.DGV_INV_EVOLUTION.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        POSTING_DATE.Header.Caption = "Posting Date"
        POSTING_DATE.Header.VisiblePosition = 0
        POSTING_DATE.Width = 124
        Tot_Amnt.Header.Caption = "Amount ($)"
        Tot_Amnt.Header.VisiblePosition = 1
        Tot_Amnt.Width = 93
        UltraGridBand2.Columns.AddRange(New Object() {POSTING_DATE, Tot_Amnt})
        Me.DGV_INV_EVOLUTION.DisplayLayout.BandsSerializer.Add(UltraGridBand2)
        Me.DGV_INV_EVOLUTION.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.DGV_INV_EVOLUTION.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_INV_EVOLUTION.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_INV_EVOLUTION.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_INV_EVOLUTION.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        Me.DGV_INV_EVOLUTION.DisplayLayout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
        Me.DGV_INV_EVOLUTION.Dock = System.Windows.Forms.DockStyle.Left
        Me.DGV_INV_EVOLUTION.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_INV_EVOLUTION.Location = New System.Drawing.Point(0, 45)
        Me.DGV_INV_EVOLUTION.Name = "DGV_INV_EVOLUTION"
        Me.DGV_INV_EVOLUTION.Size = New System.Drawing.Size(238, 478)
        Me.DGV_INV_EVOLUTION.TabIndex = 1
        Me.DGV_INV_EVOLUTION.Text = "Inventory Evolution"
        Me.DGV_INV_EVOLUTION.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        'PANEL_INV_EVOLUTION_FILTERS
        'PANEL_INV_EVOLUTION_FILTERS.ClientArea
        Me.PANEL_INV_EVOLUTION_FILTERS.ClientArea.Controls.Add(Me.Label9)
        Me.PANEL_INV_EVOLUTION_FILTERS.Dock = System.Windows.Forms.DockStyle.Top
        Me.PANEL_INV_EVOLUTION_FILTERS.Location = New System.Drawing.Point(0, 0)
        Me.PANEL_INV_EVOLUTION_FILTERS.Name = "PANEL_INV_EVOLUTION_FILTERS"
        Me.PANEL_INV_EVOLUTION_FILTERS.Size = New System.Drawing.Size(1382, 45)
        Me.PANEL_INV_EVOLUTION_FILTERS.TabIndex = 2
        'Label9
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(561, 10)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(280, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label9, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label9.TabIndex = 85
        Me.Label9.Text = "Inventory Evolution over time"
        'UltraTabPageControl4
        Me.UltraTabPageControl4.Controls.Add(Me.DGV_INV_BALANCE_BY_GL)
        Me.UltraTabPageControl4.Controls.Add(Me.PanelInvBalByGlTop)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(1382, 523)
        'DGV_INV_BALANCE_BY_GL
        Me.DGV_INV_BALANCE_BY_GL.DataSource = Me.INV_BALANCE_BY_GLBindingSource
        SiteId1.Header.VisiblePosition = 0
        Account.Header.VisiblePosition = 1
        GlDescription.Header.Caption = "Description"
        GlDescription.Header.VisiblePosition = 2
        Appearance25.TextHAlignAsString = "Right"
        GlType.CellAppearance = Appearance25
        GlType.Header.Caption = "Type"
        GlType.Header.VisiblePosition = 3
        Material.Format = "C2"
        Material.Header.VisiblePosition = 4
        Labor.Format = "C2"
        Labor.Header.VisiblePosition = 5
        Burden.Format = "C2"
        Burden.Header.VisiblePosition = 6
        [Service].Format = "C2"
        [Service].Header.VisiblePosition = 7
        Appearance28.BackColor = System.Drawing.Color.Lavender
        Appearance28.BackColor2 = System.Drawing.Color.Lavender
        Appearance28.Cursor = System.Windows.Forms.Cursors.Hand
        Appearance28.FontData.UnderlineAsString = "True"
        Appearance28.ForeColor = System.Drawing.Color.Blue
        Total.CellAppearance = Appearance28
        Total.Format = "C2"
        Total.Header.VisiblePosition = 8
        GLBalance.Format = "C2"
        GLBalance.Header.Caption = "GL Balance"
        GLBalance.Header.VisiblePosition = 9
        Difference1.Format = "C2"
        Difference1.Header.VisiblePosition = 10
        Appearance9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(213, Byte), Integer))
        Appearance9.ForeColor = System.Drawing.Color.Black
        Appearance21.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance21.ForeColor = System.Drawing.Color.Black
        Difference1.ValueBasedAppearance = ConditionValueAppearance9
        Appearance26.BackColor = System.Drawing.Color.Lavender
        TotalOtherPostingDate.CellAppearance = Appearance26
        TotalOtherPostingDate.Format = "C2"
        TotalOtherPostingDate.Header.VisiblePosition = 11
        GLBalanceOtherPostingDate.Format = "C2"
        GLBalanceOtherPostingDate.Header.VisiblePosition = 12
        DifferenceOtherPostingDate.Format = "C2"
        DifferenceOtherPostingDate.Header.VisiblePosition = 13
        UltraGridBand3.Columns.AddRange(New Object() {SiteId1, Account, GlDescription, GlType, Material, Labor, Burden, [Service], Total, GLBalance, Difference1, TotalOtherPostingDate, GLBalanceOtherPostingDate, DifferenceOtherPostingDate})
        Me.DGV_INV_BALANCE_BY_GL.DisplayLayout.BandsSerializer.Add(UltraGridBand3)
        Me.DGV_INV_BALANCE_BY_GL.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_INV_BALANCE_BY_GL.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.DGV_INV_BALANCE_BY_GL.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_INV_BALANCE_BY_GL.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_INV_BALANCE_BY_GL.DisplayLayout.Override.AllowRowSummaries = Infragistics.Win.UltraWinGrid.AllowRowSummaries.BasedOnDataType
        Me.DGV_INV_BALANCE_BY_GL.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_INV_BALANCE_BY_GL.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DGV_INV_BALANCE_BY_GL.DisplayLayout.Override.SummaryDisplayArea = Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.InGroupByRows
        Me.DGV_INV_BALANCE_BY_GL.DisplayLayout.Override.SummaryFooterCaptionVisible = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_INV_BALANCE_BY_GL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_INV_BALANCE_BY_GL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_INV_BALANCE_BY_GL.Location = New System.Drawing.Point(0, 45)
        Me.DGV_INV_BALANCE_BY_GL.Name = "DGV_INV_BALANCE_BY_GL"
        Me.DGV_INV_BALANCE_BY_GL.Size = New System.Drawing.Size(1382, 478)
        Me.DGV_INV_BALANCE_BY_GL.TabIndex = 0
        Me.DGV_INV_BALANCE_BY_GL.Text = "Inventory Balance by GL"
        'INV_BALANCE_BY_GLBindingSource
        Me.INV_BALANCE_BY_GLBindingSource.DataMember = "INV_BALANCE_BY_GL"
        Me.INV_BALANCE_BY_GLBindingSource.DataSource = Me.DsInventory
        'PanelInvBalByGlTop
        'PanelInvBalByGlTop.ClientArea
        Me.PanelInvBalByGlTop.ClientArea.Controls.Add(Me.BtnGetCompleteCurrentInventoryBalances)
        Me.PanelInvBalByGlTop.ClientArea.Controls.Add(Me.BtnGetGlBalanceForAlternativeMonth)
        Me.PanelInvBalByGlTop.ClientArea.Controls.Add(Me.ChkGetGlBalanceForAlternativeMonth)
        Me.PanelInvBalByGlTop.ClientArea.Controls.Add(Me.CMBO_POSTING_DATES_ALTERNATIVE_FOR_GL_BALANCES)
        Me.PanelInvBalByGlTop.ClientArea.Controls.Add(Me.BtnQuickPrintDGV_INV_BALANCE_BY_GL)
        Me.PanelInvBalByGlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelInvBalByGlTop.Location = New System.Drawing.Point(0, 0)
        Me.PanelInvBalByGlTop.Name = "PanelInvBalByGlTop"
        Me.PanelInvBalByGlTop.Size = New System.Drawing.Size(1382, 45)
        Me.PanelInvBalByGlTop.TabIndex = 93
        'BtnGetCompleteCurrentInventoryBalances
        Appearance40.FontData.SizeInPoints = 8.0!
        Appearance40.Image = My.Resources.Resources.USDollarSign24
        Me.BtnGetCompleteCurrentInventoryBalances.Appearance = Appearance40
        Me.BtnGetCompleteCurrentInventoryBalances.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnGetCompleteCurrentInventoryBalances.Location = New System.Drawing.Point(653, 13)
        Me.BtnGetCompleteCurrentInventoryBalances.Name = "BtnGetCompleteCurrentInventoryBalances"
        Me.BtnGetCompleteCurrentInventoryBalances.Size = New System.Drawing.Size(185, 24)
        Me.BtnGetCompleteCurrentInventoryBalances.TabIndex = 96
        Me.BtnGetCompleteCurrentInventoryBalances.Text = "Complete Current Inv. Balamces"
        'BtnGetGlBalanceForAlternativeMonth
        Appearance41.FontData.SizeInPoints = 8.0!
        Appearance41.Image = My.Resources.Resources.Refresh
        Me.BtnGetGlBalanceForAlternativeMonth.Appearance = Appearance41
        Me.BtnGetGlBalanceForAlternativeMonth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnGetGlBalanceForAlternativeMonth.Location = New System.Drawing.Point(329, 11)
        Me.BtnGetGlBalanceForAlternativeMonth.Name = "BtnGetGlBalanceForAlternativeMonth"
        Me.BtnGetGlBalanceForAlternativeMonth.Size = New System.Drawing.Size(90, 24)
        Me.BtnGetGlBalanceForAlternativeMonth.TabIndex = 95
        Me.BtnGetGlBalanceForAlternativeMonth.Text = "Refresh"
        'ChkGetGlBalanceForAlternativeMonth
        Me.ChkGetGlBalanceForAlternativeMonth.AutoSize = True
        Me.ChkGetGlBalanceForAlternativeMonth.BackColor = System.Drawing.Color.Transparent
        Me.ChkGetGlBalanceForAlternativeMonth.BackColorInternal = System.Drawing.Color.Transparent
        Me.ChkGetGlBalanceForAlternativeMonth.Location = New System.Drawing.Point(18, 13)
        Me.ChkGetGlBalanceForAlternativeMonth.Name = "ChkGetGlBalanceForAlternativeMonth"
        Me.ChkGetGlBalanceForAlternativeMonth.Size = New System.Drawing.Size(191, 17)
        Me.ChkGetGlBalanceForAlternativeMonth.TabIndex = 94
        Me.ChkGetGlBalanceForAlternativeMonth.Text = "Show Balances for another Month"
        'CMBO_POSTING_DATES_ALTERNATIVE_FOR_GL_BALANCES
        Me.CMBO_POSTING_DATES_ALTERNATIVE_FOR_GL_BALANCES.Location = New System.Drawing.Point(215, 12)
        Me.CMBO_POSTING_DATES_ALTERNATIVE_FOR_GL_BALANCES.Name = "CMBO_POSTING_DATES_ALTERNATIVE_FOR_GL_BALANCES"
        Me.CMBO_POSTING_DATES_ALTERNATIVE_FOR_GL_BALANCES.Size = New System.Drawing.Size(108, 21)
        Me.CMBO_POSTING_DATES_ALTERNATIVE_FOR_GL_BALANCES.TabIndex = 93
        'BtnQuickPrintDGV_INV_BALANCE_BY_GL
        Me.BtnQuickPrintDGV_INV_BALANCE_BY_GL.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance42.FontData.SizeInPoints = 8.0!
        Appearance42.Image = My.Resources.Resources.Printer
        Me.BtnQuickPrintDGV_INV_BALANCE_BY_GL.Appearance = Appearance42
        Me.BtnQuickPrintDGV_INV_BALANCE_BY_GL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnQuickPrintDGV_INV_BALANCE_BY_GL.Location = New System.Drawing.Point(1281, 8)
        Me.BtnQuickPrintDGV_INV_BALANCE_BY_GL.Name = "BtnQuickPrintDGV_INV_BALANCE_BY_GL"
        Me.BtnQuickPrintDGV_INV_BALANCE_BY_GL.Size = New System.Drawing.Size(90, 24)
        Me.BtnQuickPrintDGV_INV_BALANCE_BY_GL.TabIndex = 92
        Me.BtnQuickPrintDGV_INV_BALANCE_BY_GL.Text = "Quick Print"
        'PANEL_1
        Me.PANEL_1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance43.BackColor = System.Drawing.Color.Transparent
        Appearance43.BorderColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PANEL_1.Appearance = Appearance43
        Me.PANEL_1.BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded4
        'PANEL_1.ClientArea
        Me.PANEL_1.ClientArea.Controls.Add(Me.ChkSelectMultipleSites)
        Me.PANEL_1.ClientArea.Controls.Add(Me.LblSite)
        Me.PANEL_1.ClientArea.Controls.Add(Me.CMBO_SITE)
        Me.PANEL_1.ClientArea.Controls.Add(Me.LabelTitulo)
        Me.PANEL_1.ClientArea.Controls.Add(Me.Btn_Expand_Inv_Gauge)
        Me.PANEL_1.ClientArea.Controls.Add(Me.ElementHost1)
        Me.PANEL_1.ClientArea.Controls.Add(Me.LBL_APP_GLOBAL_MSG)
        Me.PANEL_1.ClientArea.Controls.Add(Me.CMBO_DATABASES)
        Me.PANEL_1.ClientArea.Controls.Add(Me.LalDifference)
        Me.PANEL_1.ClientArea.Controls.Add(Me.Lbl_Difference)
        Me.PANEL_1.ClientArea.Controls.Add(Me.Lbl_Tot_Inventory_balance)
        Me.PANEL_1.ClientArea.Controls.Add(Me.LabInvBalSysCur)
        Me.PANEL_1.ClientArea.Controls.Add(Me.Lbl_Tot_Inventory)
        Me.PANEL_1.ClientArea.Controls.Add(Me.Label6)
        Me.PANEL_1.ClientArea.Controls.Add(Me.Label5)
        Me.InboxControlStyler1.SetStyleSettings(Me.PANEL_1.ClientArea, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PANEL_1.Location = New System.Drawing.Point(726, 7)
        Me.PANEL_1.Name = "PANEL_1"
        Me.PANEL_1.Size = New System.Drawing.Size(650, 100)
        Me.PANEL_1.TabIndex = 83
        'ChkSelectMultipleSites
        Me.ChkSelectMultipleSites.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChkSelectMultipleSites.AutoSize = True
        Me.ChkSelectMultipleSites.BackColor = System.Drawing.Color.Transparent
        Me.ChkSelectMultipleSites.BackColorInternal = System.Drawing.Color.Transparent
        Me.ChkSelectMultipleSites.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkSelectMultipleSites.Checked = My.MySettings.Default.ChkSelectMultipleSitesChecked
        Me.ChkSelectMultipleSites.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "ChkSelectMultipleSitesChecked", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.ChkSelectMultipleSites.Location = New System.Drawing.Point(513, 76)
        Me.ChkSelectMultipleSites.Name = "ChkSelectMultipleSites"
        Me.ChkSelectMultipleSites.Size = New System.Drawing.Size(123, 17)
        Me.ChkSelectMultipleSites.TabIndex = 113
        Me.ChkSelectMultipleSites.Text = "Select Multiple Sites"
        UltraToolTipInfo22.ToolTipTextFormatted = "Allows selecting more than one site. Make sure that all the Sites are in the same" &
    " currency."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.ChkSelectMultipleSites, UltraToolTipInfo22)
        'LblSite
        Me.LblSite.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblSite.AutoSize = True
        Me.LblSite.BackColor = System.Drawing.Color.Transparent
        Me.LblSite.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblSite.ForeColor = System.Drawing.Color.DarkBlue
        Me.LblSite.Location = New System.Drawing.Point(437, 45)
        Me.LblSite.Name = "LblSite"
        Me.LblSite.Size = New System.Drawing.Size(67, 20)
        Me.InboxControlStyler1.SetStyleSettings(Me.LblSite, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LblSite.TabIndex = 112
        Me.LblSite.Text = "Site Id:"
        Me.LblSite.Visible = False
        'CMBO_SITE
        Me.CMBO_SITE.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CMBO_SITE.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.CMBO_SITE.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMBO_SITE.Location = New System.Drawing.Point(510, 40)
        Me.CMBO_SITE.Name = "CMBO_SITE"
        Me.CMBO_SITE.Size = New System.Drawing.Size(129, 28)
        Me.CMBO_SITE.TabIndex = 111
        Me.CMBO_SITE.Visible = False
        'LabelTitulo
        Me.LabelTitulo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelTitulo.AutoSize = True
        Me.LabelTitulo.BackColor = System.Drawing.Color.Transparent
        Me.LabelTitulo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTitulo.ForeColor = System.Drawing.Color.DarkBlue
        Me.LabelTitulo.Location = New System.Drawing.Point(413, 10)
        Me.LabelTitulo.Name = "LabelTitulo"
        Me.LabelTitulo.Size = New System.Drawing.Size(92, 20)
        Me.InboxControlStyler1.SetStyleSettings(Me.LabelTitulo, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LabelTitulo.TabIndex = 109
        Me.LabelTitulo.Text = "Database:"
        'Btn_Expand_Inv_Gauge
        Me.Btn_Expand_Inv_Gauge.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_Expand_Inv_Gauge.Location = New System.Drawing.Point(416, 48)
        Me.Btn_Expand_Inv_Gauge.Name = "Btn_Expand_Inv_Gauge"
        Me.Btn_Expand_Inv_Gauge.Size = New System.Drawing.Size(15, 15)
        Me.Btn_Expand_Inv_Gauge.TabIndex = 85
        Me.Btn_Expand_Inv_Gauge.Text = "+"
        'ElementHost1
        Me.ElementHost1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ElementHost1.BackColorTransparent = True
        Me.ElementHost1.Location = New System.Drawing.Point(352, 11)
        Me.ElementHost1.Name = "ElementHost1"
        Me.ElementHost1.Size = New System.Drawing.Size(55, 55)
        Me.InboxControlStyler1.SetStyleSettings(Me.ElementHost1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.ElementHost1.TabIndex = 94
        Me.ElementHost1.Text = "ElementHost1"
        Me.ElementHost1.Child = Me.UC_Gauge2
        'LBL_APP_GLOBAL_MSG
        Me.LBL_APP_GLOBAL_MSG.AutoSize = True
        Me.LBL_APP_GLOBAL_MSG.BackColor = System.Drawing.Color.Transparent
        Me.LBL_APP_GLOBAL_MSG.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_APP_GLOBAL_MSG.ForeColor = System.Drawing.Color.DarkRed
        Me.LBL_APP_GLOBAL_MSG.Location = New System.Drawing.Point(4, 50)
        Me.LBL_APP_GLOBAL_MSG.Name = "LBL_APP_GLOBAL_MSG"
        Me.LBL_APP_GLOBAL_MSG.Size = New System.Drawing.Size(10, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LBL_APP_GLOBAL_MSG, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LBL_APP_GLOBAL_MSG.TabIndex = 93
        Me.LBL_APP_GLOBAL_MSG.Text = "."
        'CMBO_DATABASES
        Me.CMBO_DATABASES.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CMBO_DATABASES.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.CMBO_DATABASES.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMBO_DATABASES.Location = New System.Drawing.Point(510, 6)
        Me.CMBO_DATABASES.Name = "CMBO_DATABASES"
        Me.CMBO_DATABASES.Size = New System.Drawing.Size(129, 28)
        Me.CMBO_DATABASES.TabIndex = 0
        'LalDifference
        Me.LalDifference.AutoSize = True
        Me.LalDifference.BackColor = System.Drawing.Color.Transparent
        Me.LalDifference.Location = New System.Drawing.Point(125, 33)
        Me.LalDifference.Name = "LalDifference"
        Me.LalDifference.Size = New System.Drawing.Size(59, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LalDifference, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LalDifference.TabIndex = 91
        Me.LalDifference.Text = "Difference:"
        'Lbl_Difference
        Me.Lbl_Difference.AutoSize = True
        Me.Lbl_Difference.BackColor = System.Drawing.Color.Transparent
        Me.Lbl_Difference.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Difference.Location = New System.Drawing.Point(190, 34)
        Me.Lbl_Difference.Name = "Lbl_Difference"
        Me.Lbl_Difference.Size = New System.Drawing.Size(11, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Lbl_Difference, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Lbl_Difference.TabIndex = 90
        Me.Lbl_Difference.Text = "-"
        'Lbl_Tot_Inventory_balance
        Me.Lbl_Tot_Inventory_balance.AutoSize = True
        Me.Lbl_Tot_Inventory_balance.BackColor = System.Drawing.Color.Transparent
        Me.Lbl_Tot_Inventory_balance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Tot_Inventory_balance.Location = New System.Drawing.Point(190, 19)
        Me.Lbl_Tot_Inventory_balance.Name = "Lbl_Tot_Inventory_balance"
        Me.Lbl_Tot_Inventory_balance.Size = New System.Drawing.Size(11, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Lbl_Tot_Inventory_balance, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Lbl_Tot_Inventory_balance.TabIndex = 89
        Me.Lbl_Tot_Inventory_balance.Text = "-"
        'LabInvBalSysCur
        Me.LabInvBalSysCur.AutoSize = True
        Me.LabInvBalSysCur.BackColor = System.Drawing.Color.Transparent
        Me.LabInvBalSysCur.Location = New System.Drawing.Point(4, 17)
        Me.LabInvBalSysCur.Name = "LabInvBalSysCur"
        Me.LabInvBalSysCur.Size = New System.Drawing.Size(180, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LabInvBalSysCur, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LabInvBalSysCur.TabIndex = 88
        Me.LabInvBalSysCur.Text = "Tot Inventory Balance Sys Currency:"
        'Lbl_Tot_Inventory
        Me.Lbl_Tot_Inventory.AutoSize = True
        Me.Lbl_Tot_Inventory.BackColor = System.Drawing.Color.Transparent
        Me.Lbl_Tot_Inventory.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Tot_Inventory.Location = New System.Drawing.Point(190, 4)
        Me.Lbl_Tot_Inventory.Name = "Lbl_Tot_Inventory"
        Me.Lbl_Tot_Inventory.Size = New System.Drawing.Size(11, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Lbl_Tot_Inventory, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Lbl_Tot_Inventory.TabIndex = 87
        Me.Lbl_Tot_Inventory.Text = "-"
        'Label6
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(48, 3)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(138, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label6, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label6.TabIndex = 86
        Me.Label6.Text = "Tot Inventory Sys Currency:"
        'Label5
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.DarkRed
        Me.Label5.Location = New System.Drawing.Point(3, 66)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(466, 26)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label5, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[False]))
        Me.Label5.TabIndex = 83
        Me.Label5.Text = "Run Visual Costing Utilities until no updates before using this tool." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Prepare Journals before reconcilin" &
    "g Inventory Balances with Inventory Valuation."
        'LBL_VERSION
        Me.LBL_VERSION.AutoSize = True
        Me.LBL_VERSION.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_VERSION.ForeColor = System.Drawing.Color.Maroon
        Me.LBL_VERSION.Location = New System.Drawing.Point(612, 94)
        Me.LBL_VERSION.Name = "LBL_VERSION"
        Me.LBL_VERSION.Size = New System.Drawing.Size(76, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LBL_VERSION, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[False]))
        Me.LBL_VERSION.TabIndex = 86
        Me.LBL_VERSION.Text = "Visual Version:"
        Me.LBL_VERSION.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'LBL_EnhancementReq
        Me.LBL_EnhancementReq.AutoSize = True
        Me.LBL_EnhancementReq.BackColor = System.Drawing.Color.Transparent
        Me.LBL_EnhancementReq.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LBL_EnhancementReq.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_EnhancementReq.ForeColor = System.Drawing.Color.Blue
        Me.LBL_EnhancementReq.Location = New System.Drawing.Point(483, 94)
        Me.LBL_EnhancementReq.Name = "LBL_EnhancementReq"
        Me.LBL_EnhancementReq.Size = New System.Drawing.Size(116, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LBL_EnhancementReq, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LBL_EnhancementReq.TabIndex = 110
        Me.LBL_EnhancementReq.Text = "Request Enhancement"
        'CMBO_POSTING_DATES
        Me.CMBO_POSTING_DATES.Location = New System.Drawing.Point(218, 30)
        Me.CMBO_POSTING_DATES.Name = "CMBO_POSTING_DATES"
        Me.CMBO_POSTING_DATES.Size = New System.Drawing.Size(108, 21)
        Me.CMBO_POSTING_DATES.TabIndex = 1
        'Label3
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(141, 34)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(71, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label3, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label3.TabIndex = 75
        Me.Label3.Text = "Posting Date:"
        'Btn_Refresh
        Appearance15.Image = My.Resources.Resources.Refresh
        Appearance15.ImageHAlign = Infragistics.Win.HAlign.Left
        Me.Btn_Refresh.Appearance = Appearance15
        Me.Btn_Refresh.ImageSize = New System.Drawing.Size(24, 24)
        Me.Btn_Refresh.Location = New System.Drawing.Point(354, 8)
        Me.Btn_Refresh.Name = "Btn_Refresh"
        Me.Btn_Refresh.Size = New System.Drawing.Size(116, 46)
        Me.Btn_Refresh.TabIndex = 0
        Me.Btn_Refresh.Text = "Refresh"
        'Label2
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(99, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(113, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label2.TabIndex = 37
        Me.Label2.Text = "Transaction Date (<=):"
        'Btn_export_to_excel
        Appearance14.Image = My.Resources.Resources.ExcelExport
        Me.Btn_export_to_excel.Appearance = Appearance14
        Me.Btn_export_to_excel.ImageSize = New System.Drawing.Size(24, 24)
        Me.Btn_export_to_excel.Location = New System.Drawing.Point(354, 60)
        Me.Btn_export_to_excel.Name = "Btn_export_to_excel"
        Me.Btn_export_to_excel.Size = New System.Drawing.Size(116, 46)
        Me.Btn_export_to_excel.TabIndex = 1
        Me.Btn_export_to_excel.Text = "Export to Excel"
        '_FPrincipal_Toolbars_Dock_Area_Top
        Me._FPrincipal_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._FPrincipal_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._FPrincipal_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._FPrincipal_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FPrincipal_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._FPrincipal_Toolbars_Dock_Area_Top.Name = "_FPrincipal_Toolbars_Dock_Area_Top"
        Me._FPrincipal_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(1384, 0)
        '_FPrincipal_Toolbars_Dock_Area_Bottom
        Me._FPrincipal_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._FPrincipal_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._FPrincipal_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._FPrincipal_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FPrincipal_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 661)
        Me._FPrincipal_Toolbars_Dock_Area_Bottom.Name = "_FPrincipal_Toolbars_Dock_Area_Bottom"
        Me._FPrincipal_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(1384, 0)
        '_FPrincipal_Toolbars_Dock_Area_Left
        Me._FPrincipal_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._FPrincipal_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._FPrincipal_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._FPrincipal_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FPrincipal_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 0)
        Me._FPrincipal_Toolbars_Dock_Area_Left.Name = "_FPrincipal_Toolbars_Dock_Area_Left"
        Me._FPrincipal_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 661)
        '_FPrincipal_Toolbars_Dock_Area_Right
        Me._FPrincipal_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._FPrincipal_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._FPrincipal_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._FPrincipal_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FPrincipal_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(1384, 0)
        Me._FPrincipal_Toolbars_Dock_Area_Right.Name = "_FPrincipal_Toolbars_Dock_Area_Right"
        Me._FPrincipal_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 661)
        'FInventoryBackdated_Fill_Panel
        Me.FInventoryBackdated_Fill_Panel.AutoScroll = True
        Me.FInventoryBackdated_Fill_Panel.Controls.Add(Me.TAB_CONTROL)
        Me.FInventoryBackdated_Fill_Panel.Controls.Add(Me.PanelTop)
        Me.FInventoryBackdated_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.FInventoryBackdated_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FInventoryBackdated_Fill_Panel.Location = New System.Drawing.Point(0, 0)
        Me.FInventoryBackdated_Fill_Panel.Name = "FInventoryBackdated_Fill_Panel"
        Me.FInventoryBackdated_Fill_Panel.Size = New System.Drawing.Size(1384, 661)
        Me.InboxControlStyler1.SetStyleSettings(Me.FInventoryBackdated_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.FInventoryBackdated_Fill_Panel.TabIndex = 91
        'TAB_CONTROL
        Appearance17.BorderColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TAB_CONTROL.Appearance = Appearance17
        Me.TAB_CONTROL.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.TAB_CONTROL.Controls.Add(Me.UltraTabPageControl1)
        Me.TAB_CONTROL.Controls.Add(Me.UltraTabPageControl2)
        Me.TAB_CONTROL.Controls.Add(Me.UltraTabPageControl3)
        Me.TAB_CONTROL.Controls.Add(Me.UltraTabPageControl4)
        Me.TAB_CONTROL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TAB_CONTROL.Location = New System.Drawing.Point(0, 115)
        Me.TAB_CONTROL.Margin = New System.Windows.Forms.Padding(0)
        Me.TAB_CONTROL.Name = "TAB_CONTROL"
        Me.TAB_CONTROL.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.TAB_CONTROL.Size = New System.Drawing.Size(1384, 546)
        Me.TAB_CONTROL.TabIndex = 84
        UltraTab13.Key = "Backdated Inventory"
        UltraTab13.TabPage = Me.UltraTabPageControl1
        UltraTab13.Text = "Backdated Inventory"
        UltraTab14.Key = "Analytics"
        UltraTab14.TabPage = Me.UltraTabPageControl2
        UltraTab14.Text = "Analytics"
        UltraTab15.Key = "Inventory Evolution"
        UltraTab15.TabPage = Me.UltraTabPageControl3
        UltraTab15.Text = "Inventory Evolution"
        UltraTab16.Key = "INV_BAL_BY_GL"
        UltraTab16.TabPage = Me.UltraTabPageControl4
        UltraTab16.Text = "Inventory Balances by GL"
        Me.TAB_CONTROL.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab13, UltraTab14, UltraTab15, UltraTab16})
        Me.TAB_CONTROL.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2007
        'UltraTabSharedControlsPage1
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(1382, 523)
        'PanelTop
        'PanelTop.ClientArea
        Me.PanelTop.ClientArea.Controls.Add(Me.OpChart)
        Me.PanelTop.ClientArea.Controls.Add(Me.ChckAddInvStatsAndChart)
        Me.PanelTop.ClientArea.Controls.Add(Me.Btn_Refresh)
        Me.PanelTop.ClientArea.Controls.Add(Me.Label4)
        Me.PanelTop.ClientArea.Controls.Add(Me.LBL_EnhancementReq)
        Me.PanelTop.ClientArea.Controls.Add(Me.PANEL_1)
        Me.PanelTop.ClientArea.Controls.Add(Me.LBL_VERSION)
        Me.PanelTop.ClientArea.Controls.Add(Me.PANEL_MAIN_DATES)
        Me.PanelTop.ClientArea.Controls.Add(Me.PA_SAVE_LAYOUTS)
        Me.PanelTop.ClientArea.Controls.Add(Me.Btn_export_to_excel)
        Me.PanelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTop.Location = New System.Drawing.Point(0, 0)
        Me.PanelTop.Name = "PanelTop"
        Me.PanelTop.Size = New System.Drawing.Size(1384, 115)
        Me.PanelTop.TabIndex = 100
        'OpChart
        Me.OpChart.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.OpChart.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.OpChart.BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded4
        Me.OpChart.CheckedIndex = 0
        Me.OpChart.ItemOrigin = New System.Drawing.Point(4, 2)
        ValueListItem12.CheckState = System.Windows.Forms.CheckState.Checked
        ValueListItem12.DataValue = "Chart Stats"
        ValueListItem12.DisplayText = "Stats"
        ValueListItem13.CheckState = System.Windows.Forms.CheckState.Indeterminate
        ValueListItem13.DataValue = "Part History"
        ValueListItem13.DisplayText = "Part History"
        Appearance44.AlphaLevel = CType(1, Short)
        ValueListItem14.Appearance = Appearance44
        ValueListItem14.DataValue = "Fifo"
        ValueListItem14.DisplayText = "Fifo Analizer (advanced)"
        Me.OpChart.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem12, ValueListItem13, ValueListItem14})
        Me.OpChart.ItemSpacingVertical = 3
        Me.OpChart.Location = New System.Drawing.Point(584, 42)
        Me.OpChart.Name = "OpChart"
        Me.OpChart.Size = New System.Drawing.Size(115, 45)
        Me.OpChart.TabIndex = 112
        Me.OpChart.Text = "Stats"
        'ChckAddInvStatsAndChart
        Me.ChckAddInvStatsAndChart.Checked = My.MySettings.Default.ChckShowInvStatsAndChartCheck
        Me.ChckAddInvStatsAndChart.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChckAddInvStatsAndChart.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "ChckShowInvStatsAndChartCheck", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.ChckAddInvStatsAndChart.Location = New System.Drawing.Point(584, 12)
        Me.ChckAddInvStatsAndChart.Name = "ChckAddInvStatsAndChart"
        Me.ChckAddInvStatsAndChart.Size = New System.Drawing.Size(120, 20)
        Me.ChckAddInvStatsAndChart.TabIndex = 111
        Me.ChckAddInvStatsAndChart.Text = "Add Stats & Charts"
        'Label4
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(491, 11)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label4, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label4.TabIndex = 99
        Me.Label4.Text = "Smart Views"
        'PANEL_MAIN_DATES
        Appearance4.BorderColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PANEL_MAIN_DATES.Appearance = Appearance4
        Me.PANEL_MAIN_DATES.BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded4
        'PANEL_MAIN_DATES.ClientArea
        Me.PANEL_MAIN_DATES.ClientArea.Controls.Add(Me.ChkTurbo)
        Me.PANEL_MAIN_DATES.ClientArea.Controls.Add(Me.CHK_SHOW_LOC_DETAILS)
        Me.PANEL_MAIN_DATES.ClientArea.Controls.Add(Me.LBL_appStylistRuntime)
        Me.PANEL_MAIN_DATES.ClientArea.Controls.Add(Me.CHK_SHOW_WHS_DETAIL)
        Me.PANEL_MAIN_DATES.ClientArea.Controls.Add(Me.CMBO_POSTING_DATES)
        Me.PANEL_MAIN_DATES.ClientArea.Controls.Add(Me.DT_PICKER)
        Me.PANEL_MAIN_DATES.ClientArea.Controls.Add(Me.CHK_RECONCILE_WITH_INV_BAL)
        Me.PANEL_MAIN_DATES.ClientArea.Controls.Add(Me.Label3)
        Me.PANEL_MAIN_DATES.ClientArea.Controls.Add(Me.Label2)
        Me.PANEL_MAIN_DATES.Location = New System.Drawing.Point(6, 7)
        Me.PANEL_MAIN_DATES.Name = "PANEL_MAIN_DATES"
        Me.PANEL_MAIN_DATES.Size = New System.Drawing.Size(342, 100)
        Me.PANEL_MAIN_DATES.TabIndex = 82
        'ChkTurbo
        Me.ChkTurbo.AutoSize = True
        Me.ChkTurbo.BackColor = System.Drawing.Color.Transparent
        Me.ChkTurbo.BackColorInternal = System.Drawing.Color.Transparent
        Me.ChkTurbo.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkTurbo.Enabled = False
        Me.ChkTurbo.Location = New System.Drawing.Point(275, 76)
        Me.ChkTurbo.Name = "ChkTurbo"
        Me.ChkTurbo.Size = New System.Drawing.Size(51, 17)
        Me.ChkTurbo.TabIndex = 87
        Me.ChkTurbo.Text = "Turbo"
        UltraToolTipInfo6.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo2.ToolTipTextFormatted")
        Me.UltraToolTipManager1.SetUltraToolTip(Me.ChkTurbo, UltraToolTipInfo6)
        'CHK_SHOW_LOC_DETAILS
        Me.CHK_SHOW_LOC_DETAILS.AutoSize = True
        Me.CHK_SHOW_LOC_DETAILS.BackColor = System.Drawing.Color.Transparent
        Me.CHK_SHOW_LOC_DETAILS.BackColorInternal = System.Drawing.Color.Transparent
        Me.CHK_SHOW_LOC_DETAILS.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CHK_SHOW_LOC_DETAILS.Location = New System.Drawing.Point(159, 76)
        Me.CHK_SHOW_LOC_DETAILS.Name = "CHK_SHOW_LOC_DETAILS"
        Me.CHK_SHOW_LOC_DETAILS.Size = New System.Drawing.Size(110, 17)
        Me.CHK_SHOW_LOC_DETAILS.TabIndex = 86
        Me.CHK_SHOW_LOC_DETAILS.Text = "Segregate by Loc"
        'LBL_appStylistRuntime
        Me.LBL_appStylistRuntime.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LBL_appStylistRuntime.AutoSize = True
        Me.LBL_appStylistRuntime.BackColor = System.Drawing.Color.Transparent
        Me.LBL_appStylistRuntime.Location = New System.Drawing.Point(26, 27)
        Me.LBL_appStylistRuntime.Name = "LBL_appStylistRuntime"
        Me.LBL_appStylistRuntime.Size = New System.Drawing.Size(10, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LBL_appStylistRuntime, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LBL_appStylistRuntime.TabIndex = 85
        Me.LBL_appStylistRuntime.Text = "."
        'CHK_SHOW_WHS_DETAIL
        Me.CHK_SHOW_WHS_DETAIL.AutoSize = True
        Me.CHK_SHOW_WHS_DETAIL.BackColor = System.Drawing.Color.Transparent
        Me.CHK_SHOW_WHS_DETAIL.BackColorInternal = System.Drawing.Color.Transparent
        Me.CHK_SHOW_WHS_DETAIL.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CHK_SHOW_WHS_DETAIL.Location = New System.Drawing.Point(29, 75)
        Me.CHK_SHOW_WHS_DETAIL.Name = "CHK_SHOW_WHS_DETAIL"
        Me.CHK_SHOW_WHS_DETAIL.Size = New System.Drawing.Size(120, 17)
        Me.CHK_SHOW_WHS_DETAIL.TabIndex = 3
        Me.CHK_SHOW_WHS_DETAIL.Text = "Segregate by Whse"
        'DT_PICKER
        Me.DT_PICKER.DateButtons.Add(DateButton3)
        Me.DT_PICKER.Location = New System.Drawing.Point(219, 4)
        Me.DT_PICKER.Name = "DT_PICKER"
        Me.DT_PICKER.NonAutoSizeHeight = 21
        Me.DT_PICKER.Size = New System.Drawing.Size(107, 21)
        Me.DT_PICKER.TabIndex = 0
        Me.DT_PICKER.Value = New Date(2021, 8, 5, 0, 0, 0, 0)
        'CHK_RECONCILE_WITH_INV_BAL
        Me.CHK_RECONCILE_WITH_INV_BAL.BackColor = System.Drawing.Color.Transparent
        Me.CHK_RECONCILE_WITH_INV_BAL.BackColorInternal = System.Drawing.Color.Transparent
        Me.CHK_RECONCILE_WITH_INV_BAL.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CHK_RECONCILE_WITH_INV_BAL.Location = New System.Drawing.Point(127, 55)
        Me.CHK_RECONCILE_WITH_INV_BAL.Name = "CHK_RECONCILE_WITH_INV_BAL"
        Me.CHK_RECONCILE_WITH_INV_BAL.Size = New System.Drawing.Size(199, 20)
        Me.CHK_RECONCILE_WITH_INV_BAL.TabIndex = 2
        Me.CHK_RECONCILE_WITH_INV_BAL.Text = "Reconcile with Inventory Balance"
        'PA_SAVE_LAYOUTS
        Me.PA_SAVE_LAYOUTS.BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded4
        'PA_SAVE_LAYOUTS.ClientArea
        Me.PA_SAVE_LAYOUTS.ClientArea.Controls.Add(Me.Btn_Load_Layout)
        Me.PA_SAVE_LAYOUTS.ClientArea.Controls.Add(Me.Btn_Save_Layout)
        Me.PA_SAVE_LAYOUTS.Location = New System.Drawing.Point(484, 32)
        Me.PA_SAVE_LAYOUTS.Name = "PA_SAVE_LAYOUTS"
        Me.PA_SAVE_LAYOUTS.Size = New System.Drawing.Size(83, 60)
        Me.PA_SAVE_LAYOUTS.TabIndex = 98
        'Btn_Load_Layout
        Me.Btn_Load_Layout.Location = New System.Drawing.Point(9, 8)
        Me.Btn_Load_Layout.Name = "Btn_Load_Layout"
        Me.Btn_Load_Layout.Size = New System.Drawing.Size(60, 19)
        Me.Btn_Load_Layout.TabIndex = 2
        Me.Btn_Load_Layout.Text = "Load"
        'Btn_Save_Layout
        Me.Btn_Save_Layout.Location = New System.Drawing.Point(9, 31)
        Me.Btn_Save_Layout.Name = "Btn_Save_Layout"
        Me.Btn_Save_Layout.Size = New System.Drawing.Size(60, 19)
        Me.Btn_Save_Layout.TabIndex = 1
        Me.Btn_Save_Layout.Text = "Save"
        'UltraTabbedMdiManager1
        Me.UltraTabbedMdiManager1.MdiParent = Me
        'UltraToolTipManager1
        Me.UltraToolTipManager1.AutoPopDelay = 20000
        Me.UltraToolTipManager1.ContainingControl = Me
        Me.UltraToolTipManager1.InitialDelay = 10
        'BGW_INV_VALUATION
        Me.BGW_INV_VALUATION.WorkerReportsProgress = True
        Me.BGW_INV_VALUATION.WorkerSupportsCancellation = True
        'BGW_VALUE_BY_WHS
        Me.BGW_VALUE_BY_WHS.WorkerReportsProgress = True
        Me.BGW_VALUE_BY_WHS.WorkerSupportsCancellation = True
        'DsConfig
        Me.DsConfig.DataSetName = "DsConfig"
        Me.DsConfig.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        'T_INVENTORY_BALANCEBindingSource
        Me.T_INVENTORY_BALANCEBindingSource.DataMember = "T_INVENTORY_BALANCE"
        Me.T_INVENTORY_BALANCEBindingSource.DataSource = Me.DsInventory
        'FInventoryBackdated
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1384, 661)
        Me.Controls.Add(Me.FInventoryBackdated_Fill_Panel)
        Me.Controls.Add(Me._FPrincipal_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._FPrincipal_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._FPrincipal_Toolbars_Dock_Area_Top)
        Me.Controls.Add(Me._FPrincipal_Toolbars_Dock_Area_Bottom)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(1200, 500)
        Me.Name = "FInventoryBackdated"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "TORSATRA-Backdated Inventory"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.UltraTabPageControl1.ResumeLayout(False)
        CType(Me.DGV_INVENTORY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.T_INV_BACKDATEDBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsInventory, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelCharts.ClientArea.ResumeLayout(False)
        Me.PanelCharts.ResumeLayout(False)
        Me.UltraPanel2.ClientArea.ResumeLayout(False)
        Me.UltraPanel2.ClientArea.PerformLayout()
        Me.UltraPanel2.ResumeLayout(False)
        CType(Me.OP_STD_COST_SOURCE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_LOAD_ADDITIONAL_PART_INFO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelConsumption.ClientArea.ResumeLayout(False)
        Me.PanelConsumption.ClientArea.PerformLayout()
        Me.PanelConsumption.ResumeLayout(False)
        CType(Me.DT_START_MAT_CONSUMPTION, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DT_END_MAT_CONSUMPTION, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_MATERIAL_CONSUMPTION, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.UltraTabPageControl2.PerformLayout()
        CType(Me.UltraChart1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraPanel1.ClientArea.ResumeLayout(False)
        Me.UltraPanel1.ClientArea.PerformLayout()
        Me.UltraPanel1.ResumeLayout(False)
        CType(Me.CMBO_CHART_GROUPEDBY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_ADDIOTIONAL_CHART_CONTROLS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PANEL_CHART_CONTROL.ClientArea.ResumeLayout(False)
        Me.PANEL_CHART_CONTROL.ClientArea.PerformLayout()
        Me.PANEL_CHART_CONTROL.ResumeLayout(False)
        CType(Me.TrackBarScale, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBarZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trackBarX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBarY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMBO_CHART_TYPE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl3.ResumeLayout(False)
        CType(Me.CHART_INV_EVOL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.INVENTORY_BALANCE_EVOLUTIONBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV_INV_EVOLUTION, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PANEL_INV_EVOLUTION_FILTERS.ClientArea.ResumeLayout(False)
        Me.PANEL_INV_EVOLUTION_FILTERS.ClientArea.PerformLayout()
        Me.PANEL_INV_EVOLUTION_FILTERS.ResumeLayout(False)
        Me.UltraTabPageControl4.ResumeLayout(False)
        CType(Me.DGV_INV_BALANCE_BY_GL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.INV_BALANCE_BY_GLBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelInvBalByGlTop.ClientArea.ResumeLayout(False)
        Me.PanelInvBalByGlTop.ClientArea.PerformLayout()
        Me.PanelInvBalByGlTop.ResumeLayout(False)
        CType(Me.ChkGetGlBalanceForAlternativeMonth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMBO_POSTING_DATES_ALTERNATIVE_FOR_GL_BALANCES, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PANEL_1.ClientArea.ResumeLayout(False)
        Me.PANEL_1.ClientArea.PerformLayout()
        Me.PANEL_1.ResumeLayout(False)
        CType(Me.ChkSelectMultipleSites, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMBO_SITE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMBO_DATABASES, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMBO_POSTING_DATES, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FInventoryBackdated_Fill_Panel.ResumeLayout(False)
        CType(Me.TAB_CONTROL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TAB_CONTROL.ResumeLayout(False)
        Me.PanelTop.ClientArea.ResumeLayout(False)
        Me.PanelTop.ClientArea.PerformLayout()
        Me.PanelTop.ResumeLayout(False)
        CType(Me.OpChart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChckAddInvStatsAndChart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PANEL_MAIN_DATES.ClientArea.ResumeLayout(False)
        Me.PANEL_MAIN_DATES.ClientArea.PerformLayout()
        Me.PANEL_MAIN_DATES.ResumeLayout(False)
        CType(Me.ChkTurbo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_SHOW_LOC_DETAILS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_SHOW_WHS_DETAIL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DT_PICKER, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_RECONCILE_WITH_INV_BAL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PA_SAVE_LAYOUTS.ClientArea.ResumeLayout(False)
        Me.PA_SAVE_LAYOUTS.ResumeLayout(False)
        CType(Me.UltraTabbedMdiManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsConfig, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.T_INVENTORY_BALANCEBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
