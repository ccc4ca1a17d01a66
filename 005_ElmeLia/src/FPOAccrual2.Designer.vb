Partial Class FPOAccrual2
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraGridBand91 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("PoAccrualProcessingSteps", -1)
        Dim UltraGridColumn721 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Id")
        Dim UltraGridColumn792 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LastModified")
        Dim UltraGridColumn649 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Sequence")
        Dim UltraGridColumn642 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Name")
        Dim UltraGridColumn793 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Query")
        Dim UltraGridColumn794 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Explanation")
        Dim UltraGridColumn795 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("InternalNotes")
        Dim UltraGridColumn796 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SpecialInstructions")
        Dim UltraGridColumn797 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RecordsAffected")
        Dim UltraGridColumn798 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Amount")
        Dim UltraGridColumn647 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DevStatus")
        Dim Appearance232 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance233 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance234 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance95 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Contains, "ready", False, GetType(String)), New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Contains, "needs version 7", False, GetType(String)), New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Contains, "Do not publish", False, GetType(String))}, New Infragistics.Win.Appearance() {Appearance232, Appearance233, Appearance234})
        Dim Appearance235 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance236 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance237 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance238 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance239 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance240 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Leave empty to get the last one", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraGridBand101 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("PoAccrualProcessingSteps", -1)
        Dim UltraGridColumn814 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Id")
        Dim UltraGridColumn815 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LastModified")
        Dim UltraGridColumn816 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Sequence")
        Dim UltraGridColumn817 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Name")
        Dim UltraGridColumn818 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Query")
        Dim UltraGridColumn819 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Explanation")
        Dim UltraGridColumn820 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("InternalNotes")
        Dim UltraGridColumn821 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SpecialInstructions")
        Dim UltraGridColumn822 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RecordsAffected")
        Dim Appearance263 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance264 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance96 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.IsNotNull, Nothing, True, GetType(Object)), New Infragistics.Win.ComplementCondition(New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "0", False, GetType(String)))}, New Infragistics.Win.Appearance() {Appearance263, Appearance264})
        Dim UltraGridColumn823 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Amount")
        Dim Appearance271 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance98 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.ComplementCondition(New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "0", False, GetType(String)))}, New Infragistics.Win.Appearance() {Appearance271})
        Dim UltraGridColumn824 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DevStatus")
        Dim UltraGridColumn825 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BtnRun", 0)
        Dim Appearance283 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance284 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FPOAccrual2))
        Dim SummarySettings17 As Infragistics.Win.UltraWinGrid.SummarySettings = New Infragistics.Win.UltraWinGrid.SummarySettings("SumTotalAmountFromQueries", Infragistics.Win.UltraWinGrid.SummaryType.Sum, Nothing, "Amount", 9, True, "PoAccrualProcessingSteps", 0, Infragistics.Win.UltraWinGrid.SummaryPosition.UseSummaryPositionColumn, Nothing, -1, False)
        Dim ValueListItem43 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem44 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance296 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand129 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("PO_ACCRUAL_FROM_VISUAL", -1)
        Dim UltraGridColumn857 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EXCEL_LINE")
        Dim UltraGridColumn858 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PURC_ORDER_ID")
        Dim UltraGridColumn859 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RECEIVER_ID")
        Dim UltraGridColumn860 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RECEIVER_AMOUNT")
        Dim UltraGridColumn861 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("INVOICE_AMOUNT")
        Dim UltraGridColumn862 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("INVOICED_RECEIVER_AMOUNT")
        Dim UltraGridColumn863 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SITE_ID")
        Dim UltraGridColumn864 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RECEIVED_DATE")
        Dim Appearance297 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance298 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance299 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance300 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance301 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance302 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance303 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance304 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance305 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance306 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance307 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance308 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance309 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance310 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance311 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance312 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance313 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance314 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance315 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance316 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance317 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance318 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance319 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance320 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance321 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance322 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance323 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand130 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("ACCOUNT_PERIOD", -1)
        Dim UltraGridColumn865 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ACCT_YEAR")
        Dim UltraGridColumn866 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ACCT_PERIOD")
        Dim UltraGridColumn867 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("oSTATUS")
        Dim UltraGridColumn868 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BEGIN_DATE")
        Dim UltraGridColumn869 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("END_DATE")
        Dim Appearance324 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance325 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance326 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance327 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance328 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance329 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance330 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance331 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance332 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance333 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance334 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance335 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand131 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("ACCOUNT_PERIOD", -1)
        Dim UltraGridColumn870 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ACCT_YEAR")
        Dim UltraGridColumn871 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ACCT_PERIOD")
        Dim UltraGridColumn872 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("oSTATUS")
        Dim UltraGridColumn873 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BEGIN_DATE")
        Dim UltraGridColumn874 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("END_DATE")
        Dim Appearance336 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance337 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance338 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance339 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance340 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance341 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance342 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance343 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance344 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance345 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance346 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance347 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab60 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab61 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab62 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab63 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab64 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance172 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance173 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance174 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance175 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim RibbonTab20 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("TabAudits")
        Dim RibbonGroup44 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("POA1")
        Dim ButtonTool194 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Reconciliation Steps")
        Dim ButtonTool195 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Import PO Accrual")
        Dim ControlContainerTool24 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("CtrolContDates")
        Dim ButtonTool196 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RunAll")
        Dim RibbonGroup45 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("POA3")
        Dim ButtonTool197 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Remove Filters")
        Dim ButtonTool198 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Export Details")
        Dim ControlContainerTool25 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("Sumamry")
        Dim RibbonGroup46 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("POA4")
        Dim ControlContainerTool26 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("ContCtrolDatabase")
        Dim Appearance186 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance187 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance188 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance189 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ControlContainerTool27 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("ContCtrolDatabase")
        Dim ButtonTool199 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RunAll")
        Dim Appearance190 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool200 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Print")
        Dim ButtonTool201 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Export Details")
        Dim Appearance191 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance192 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool202 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Remove Filters")
        Dim Appearance193 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance194 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ControlContainerTool28 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("CtrolContNowDoing")
        Dim ControlContainerTool29 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("CtrolContDates")
        Dim Appearance195 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ControlContainerTool30 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("CtrolContFilters")
        Dim ButtonTool203 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Reconciliation Steps")
        Dim Appearance196 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ControlContainerTool31 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("Sumamry")
        Dim ButtonTool204 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Import PO Accrual")
        Dim Appearance197 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.ElementHostInernalNotes = New System.Windows.Forms.Integration.ElementHost()
        Me.UC_TextEditorInternalNotes = New ElmeLia.UC_TextEditor()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ElementHostExplanation = New System.Windows.Forms.Integration.ElementHost()
        Me.UC_TextEditorExplanation = New ElmeLia.UC_TextEditor()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.UltraSplitter2 = New Infragistics.Win.Misc.UltraSplitter()
        Me.ElementHostQuery = New System.Windows.Forms.Integration.ElementHost()
        Me.UC_SqlEditor1 = New BravoBex.XamControls.UC_SqlEditor()
        Me.UltraSplitterRulesDefinitionVertical = New Infragistics.Win.Misc.UltraSplitter()
        Me.PanelStepsGridsAndPackageComments = New Infragistics.Win.Misc.UltraPanel()
        Me.DGV_RULES_DEFINITIONS = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.POAccrualProcessorBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.TbPackageComments = New Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor()
        Me.PanelRulesDefinitionsTopLabels = New Infragistics.Win.Misc.UltraPanel()
        Me.ChkAllowRunningDoNotDeploy = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.BtnExportSteps = New Infragistics.Win.Misc.UltraButton()
        Me.TbHelpReminder = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TbPackageId = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.BtnRefreshFromClould = New Infragistics.Win.Misc.UltraButton()
        Me.BtnLoadFromFile = New Infragistics.Win.Misc.UltraButton()
        Me.LblPoAccrualPackageSummary = New System.Windows.Forms.Label()
        Me.BtnSaveRules = New Infragistics.Win.Misc.UltraButton()
        Me.BtnAddNewRule = New Infragistics.Win.Misc.UltraButton()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.DGV_RESULTS = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.SplitterResultHorizontal = New Infragistics.Win.Misc.UltraSplitter()
        Me.PanelExcutionRulesAndExplanation = New Infragistics.Win.Misc.UltraPanel()
        Me.ElementHostExplanationExecution = New System.Windows.Forms.Integration.ElementHost()
        Me.UC_TextEditorExplanationExecution = New ElmeLia.UC_TextEditor()
        Me.UltraSplitterVerticalTopSmallExecution = New Infragistics.Win.Misc.UltraSplitter()
        Me.DGV_RULES_EXECUTION = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.PanelResultsTopWithLabels = New Infragistics.Win.Misc.UltraPanel()
        Me.LblPoAccrualPackageSummaryExecution = New System.Windows.Forms.Label()
        Me.LblPoAccrualSummary = New System.Windows.Forms.Label()
        Me.LBL_NOW_DOING = New System.Windows.Forms.Label()
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraSpreadsheetPoAccrualImport = New Infragistics.Win.UltraWinSpreadsheet.UltraSpreadsheet()
        Me.PanelExcelTop = New Infragistics.Win.Misc.UltraPanel()
        Me.OP_ExcelTable = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.DGV_RESULTS_SUMMARY = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.PO_ACCRUAL_FROM_VISUALBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DsPoAccrual = New ElmeLia.DsPoAccrual()
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.PanelSummaryTop = New Infragistics.Win.Misc.UltraPanel()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.TbUnaccounted = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.PanelSummary = New Infragistics.Win.Misc.UltraPanel()
        Me.TbDifference = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.TbSubLedgerTotalAmnt = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.TbPoAccrualAccBalanceEndingPeriod = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel()
        Me.TbTotSteps = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel7 = New Infragistics.Win.Misc.UltraLabel()
        Me.PanelDatabase = New Infragistics.Win.Misc.UltraPanel()
        Me.LblSite = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.CMBO_SITE = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.CMBO_DATABASES = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel()
        Me.PanelDates = New Infragistics.Win.Misc.UltraPanel()
        Me.CMBO_END_DATE = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.CMBO_START_DATE = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.LBL_DATE_START = New Infragistics.Win.Misc.UltraLabel()
        Me.MainTabControl = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.FPOAccrual2_Fill_Panel = New Infragistics.Win.Misc.UltraPanel()
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.InboxControlStyler1 = New Infragistics.Win.AppStyling.Runtime.InboxControlStyler(Me.components)
        Me._FPOAccrual2_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.ultraToolbarsManagerPoAccrual = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._FPOAccrual2_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._FPOAccrual2_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._FPOAccrual2_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.Worker = New System.ComponentModel.BackgroundWorker()
        Me.UltraTabPageControl1.SuspendLayout()
        Me.PanelStepsGridsAndPackageComments.ClientArea.SuspendLayout()
        Me.PanelStepsGridsAndPackageComments.SuspendLayout()
        CType(Me.DGV_RULES_DEFINITIONS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.POAccrualProcessorBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelRulesDefinitionsTopLabels.ClientArea.SuspendLayout()
        Me.PanelRulesDefinitionsTopLabels.SuspendLayout()
        CType(Me.ChkAllowRunningDoNotDeploy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TbHelpReminder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TbPackageId, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.DGV_RESULTS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelExcutionRulesAndExplanation.ClientArea.SuspendLayout()
        Me.PanelExcutionRulesAndExplanation.SuspendLayout()
        CType(Me.DGV_RULES_EXECUTION, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelResultsTopWithLabels.ClientArea.SuspendLayout()
        Me.PanelResultsTopWithLabels.SuspendLayout()
        Me.UltraTabPageControl4.SuspendLayout()
        CType(Me.UltraSpreadsheetPoAccrualImport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelExcelTop.ClientArea.SuspendLayout()
        Me.PanelExcelTop.SuspendLayout()
        CType(Me.OP_ExcelTable, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGV_RESULTS_SUMMARY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PO_ACCRUAL_FROM_VISUALBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsPoAccrual, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl5.SuspendLayout()
        Me.PanelSummaryTop.SuspendLayout()
        Me.UltraTabPageControl3.SuspendLayout()
        CType(Me.TbUnaccounted, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelSummary.ClientArea.SuspendLayout()
        Me.PanelSummary.SuspendLayout()
        CType(Me.TbDifference, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TbSubLedgerTotalAmnt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TbPoAccrualAccBalanceEndingPeriod, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TbTotSteps, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelDatabase.ClientArea.SuspendLayout()
        Me.PanelDatabase.SuspendLayout()
        CType(Me.CMBO_SITE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMBO_DATABASES, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelDates.ClientArea.SuspendLayout()
        Me.PanelDates.SuspendLayout()
        CType(Me.CMBO_END_DATE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMBO_START_DATE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MainTabControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainTabControl.SuspendLayout()
        Me.FPOAccrual2_Fill_Panel.ClientArea.SuspendLayout()
        Me.FPOAccrual2_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ultraToolbarsManagerPoAccrual, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.ElementHostInernalNotes)
        Me.UltraTabPageControl1.Controls.Add(Me.Label2)
        Me.UltraTabPageControl1.Controls.Add(Me.ElementHostExplanation)
        Me.UltraTabPageControl1.Controls.Add(Me.Label1)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraSplitter2)
        Me.UltraTabPageControl1.Controls.Add(Me.ElementHostQuery)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraSplitterRulesDefinitionVertical)
        Me.UltraTabPageControl1.Controls.Add(Me.PanelStepsGridsAndPackageComments)
        Me.UltraTabPageControl1.Controls.Add(Me.PanelRulesDefinitionsTopLabels)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(1294, 575)
        '
        'ElementHostInernalNotes
        '
        Me.ElementHostInernalNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ElementHostInernalNotes.Location = New System.Drawing.Point(657, 481)
        Me.ElementHostInernalNotes.Name = "ElementHostInernalNotes"
        Me.ElementHostInernalNotes.Size = New System.Drawing.Size(637, 94)
        Me.InboxControlStyler1.SetStyleSettings(Me.ElementHostInernalNotes, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.ElementHostInernalNotes.TabIndex = 11
        Me.ElementHostInernalNotes.Child = Me.UC_TextEditorInternalNotes
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label2.Location = New System.Drawing.Point(657, 468)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(76, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Internal Notes:"
        '
        'ElementHostExplanation
        '
        Me.ElementHostExplanation.Dock = System.Windows.Forms.DockStyle.Top
        Me.ElementHostExplanation.Location = New System.Drawing.Point(657, 260)
        Me.ElementHostExplanation.Name = "ElementHostExplanation"
        Me.ElementHostExplanation.Size = New System.Drawing.Size(637, 208)
        Me.InboxControlStyler1.SetStyleSettings(Me.ElementHostExplanation, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.ElementHostExplanation.TabIndex = 9
        Me.ElementHostExplanation.Text = "ElementHost1"
        Me.ElementHostExplanation.Child = Me.UC_TextEditorExplanation
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.Location = New System.Drawing.Point(657, 247)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(62, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Explanation"
        '
        'UltraSplitter2
        '
        Me.UltraSplitter2.BackColor = System.Drawing.SystemColors.Control
        Me.UltraSplitter2.Dock = System.Windows.Forms.DockStyle.Top
        Me.UltraSplitter2.Location = New System.Drawing.Point(657, 241)
        Me.UltraSplitter2.Name = "UltraSplitter2"
        Me.UltraSplitter2.RestoreExtent = 160
        Me.UltraSplitter2.Size = New System.Drawing.Size(637, 6)
        Me.UltraSplitter2.TabIndex = 6
        '
        'ElementHostQuery
        '
        Me.ElementHostQuery.Dock = System.Windows.Forms.DockStyle.Top
        Me.ElementHostQuery.Location = New System.Drawing.Point(657, 66)
        Me.ElementHostQuery.Name = "ElementHostQuery"
        Me.ElementHostQuery.Size = New System.Drawing.Size(637, 175)
        Me.InboxControlStyler1.SetStyleSettings(Me.ElementHostQuery, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.ElementHostQuery.TabIndex = 8
        Me.ElementHostQuery.Text = "ElementHost1"
        Me.ElementHostQuery.Child = Me.UC_SqlEditor1
        '
        'UltraSplitterRulesDefinitionVertical
        '
        Me.UltraSplitterRulesDefinitionVertical.BackColor = System.Drawing.SystemColors.Control
        Me.UltraSplitterRulesDefinitionVertical.Location = New System.Drawing.Point(647, 66)
        Me.UltraSplitterRulesDefinitionVertical.Name = "UltraSplitterRulesDefinitionVertical"
        Me.UltraSplitterRulesDefinitionVertical.RestoreExtent = 0
        Me.UltraSplitterRulesDefinitionVertical.Size = New System.Drawing.Size(10, 509)
        Me.UltraSplitterRulesDefinitionVertical.TabIndex = 3
        '
        'PanelStepsGridsAndPackageComments
        '
        '
        'PanelStepsGridsAndPackageComments.ClientArea
        '
        Me.PanelStepsGridsAndPackageComments.ClientArea.Controls.Add(Me.DGV_RULES_DEFINITIONS)
        Me.PanelStepsGridsAndPackageComments.ClientArea.Controls.Add(Me.TbPackageComments)
        Me.PanelStepsGridsAndPackageComments.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelStepsGridsAndPackageComments.Location = New System.Drawing.Point(0, 66)
        Me.PanelStepsGridsAndPackageComments.Name = "PanelStepsGridsAndPackageComments"
        Me.PanelStepsGridsAndPackageComments.Size = New System.Drawing.Size(647, 509)
        Me.PanelStepsGridsAndPackageComments.TabIndex = 10
        '
        'DGV_RULES_DEFINITIONS
        '
        Me.DGV_RULES_DEFINITIONS.DataMember = "PoAccrualProcessingSteps"
        Me.DGV_RULES_DEFINITIONS.DataSource = Me.POAccrualProcessorBindingSource
        Me.DGV_RULES_DEFINITIONS.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn721.Header.VisiblePosition = 0
        UltraGridColumn721.Hidden = True
        UltraGridColumn721.MaxWidth = 55
        UltraGridColumn721.MinWidth = 45
        UltraGridColumn721.Width = 45
        UltraGridColumn792.Header.VisiblePosition = 1
        UltraGridColumn792.Hidden = True
        UltraGridColumn792.MaxWidth = 80
        UltraGridColumn792.MinWidth = 70
        UltraGridColumn792.Width = 79
        UltraGridColumn649.Header.VisiblePosition = 2
        UltraGridColumn649.MaxWidth = 90
        UltraGridColumn649.MinWidth = 70
        UltraGridColumn649.Width = 71
        UltraGridColumn642.Header.VisiblePosition = 3
        UltraGridColumn642.Width = 393
        UltraGridColumn793.Header.VisiblePosition = 4
        UltraGridColumn793.Hidden = True
        UltraGridColumn793.Width = 73
        UltraGridColumn794.Header.VisiblePosition = 5
        UltraGridColumn794.Hidden = True
        UltraGridColumn794.Width = 42
        UltraGridColumn795.Header.VisiblePosition = 6
        UltraGridColumn795.Hidden = True
        UltraGridColumn795.Width = 52
        UltraGridColumn796.Header.VisiblePosition = 7
        UltraGridColumn796.Hidden = True
        UltraGridColumn796.Width = 95
        UltraGridColumn797.Header.VisiblePosition = 8
        UltraGridColumn797.Hidden = True
        UltraGridColumn797.Width = 69
        UltraGridColumn798.Header.VisiblePosition = 10
        UltraGridColumn798.Hidden = True
        UltraGridColumn798.Width = 71
        UltraGridColumn647.Header.Caption = "Dev Status"
        UltraGridColumn647.Header.VisiblePosition = 9
        Appearance232.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(88, Byte), Integer))
        Appearance232.ForeColor = System.Drawing.Color.Black
        Appearance233.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(63, Byte), Integer))
        Appearance233.ForeColor = System.Drawing.Color.Black
        Appearance234.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(111, Byte), Integer))
        Appearance234.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(250, Byte), Integer))
        UltraGridColumn647.ValueBasedAppearance = ConditionValueAppearance95
        UltraGridColumn647.Width = 162
        UltraGridBand91.Columns.AddRange(New Object() {UltraGridColumn721, UltraGridColumn792, UltraGridColumn649, UltraGridColumn642, UltraGridColumn793, UltraGridColumn794, UltraGridColumn795, UltraGridColumn796, UltraGridColumn797, UltraGridColumn798, UltraGridColumn647})
        Me.DGV_RULES_DEFINITIONS.DisplayLayout.BandsSerializer.Add(UltraGridBand91)
        Me.DGV_RULES_DEFINITIONS.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Appearance235.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.DGV_RULES_DEFINITIONS.DisplayLayout.Override.HotTrackCellAppearance = Appearance235
        Appearance236.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DGV_RULES_DEFINITIONS.DisplayLayout.Override.SelectedCellAppearance = Appearance236
        Appearance237.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DGV_RULES_DEFINITIONS.DisplayLayout.Override.SelectedRowAppearance = Appearance237
        Me.DGV_RULES_DEFINITIONS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_RULES_DEFINITIONS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_RULES_DEFINITIONS.Location = New System.Drawing.Point(0, 0)
        Me.DGV_RULES_DEFINITIONS.Name = "DGV_RULES_DEFINITIONS"
        Me.DGV_RULES_DEFINITIONS.Size = New System.Drawing.Size(647, 446)
        Me.DGV_RULES_DEFINITIONS.TabIndex = 1
        '
        'POAccrualProcessorBindingSource
        '
        Me.POAccrualProcessorBindingSource.DataSource = GetType(BMScommon.Models.PoAccrual.PoAccrualPackageDTO)
        '
        'TbPackageComments
        '
        Appearance238.BorderAlpha = Infragistics.Win.Alpha.Opaque
        Appearance238.BorderColor = System.Drawing.Color.Green
        Me.TbPackageComments.Appearance = Appearance238
        Me.TbPackageComments.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.TbPackageComments.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.POAccrualProcessorBindingSource, "PackageComments", True))
        Me.TbPackageComments.DisplayStyle = CType(10, Infragistics.Win.EmbeddableElementDisplayStyle)
        Me.TbPackageComments.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TbPackageComments.Location = New System.Drawing.Point(0, 446)
        Me.TbPackageComments.Name = "TbPackageComments"
        Me.TbPackageComments.Size = New System.Drawing.Size(647, 63)
        Me.TbPackageComments.TabIndex = 0
        Me.TbPackageComments.TreatValueAs = Infragistics.Win.FormattedLinkLabel.TreatValueAs.FormattedText
        Me.TbPackageComments.UseAppStyling = False
        Me.TbPackageComments.Value = ""
        '
        'PanelRulesDefinitionsTopLabels
        '
        '
        'PanelRulesDefinitionsTopLabels.ClientArea
        '
        Me.PanelRulesDefinitionsTopLabels.ClientArea.Controls.Add(Me.ChkAllowRunningDoNotDeploy)
        Me.PanelRulesDefinitionsTopLabels.ClientArea.Controls.Add(Me.BtnExportSteps)
        Me.PanelRulesDefinitionsTopLabels.ClientArea.Controls.Add(Me.TbHelpReminder)
        Me.PanelRulesDefinitionsTopLabels.ClientArea.Controls.Add(Me.Label4)
        Me.PanelRulesDefinitionsTopLabels.ClientArea.Controls.Add(Me.TbPackageId)
        Me.PanelRulesDefinitionsTopLabels.ClientArea.Controls.Add(Me.BtnRefreshFromClould)
        Me.PanelRulesDefinitionsTopLabels.ClientArea.Controls.Add(Me.BtnLoadFromFile)
        Me.PanelRulesDefinitionsTopLabels.ClientArea.Controls.Add(Me.LblPoAccrualPackageSummary)
        Me.PanelRulesDefinitionsTopLabels.ClientArea.Controls.Add(Me.BtnSaveRules)
        Me.PanelRulesDefinitionsTopLabels.ClientArea.Controls.Add(Me.BtnAddNewRule)
        Me.PanelRulesDefinitionsTopLabels.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelRulesDefinitionsTopLabels.Location = New System.Drawing.Point(0, 0)
        Me.PanelRulesDefinitionsTopLabels.Name = "PanelRulesDefinitionsTopLabels"
        Me.PanelRulesDefinitionsTopLabels.Size = New System.Drawing.Size(1294, 66)
        Me.PanelRulesDefinitionsTopLabels.TabIndex = 0
        '
        'ChkAllowRunningDoNotDeploy
        '
        Me.ChkAllowRunningDoNotDeploy.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance239.TextHAlignAsString = "Center"
        Appearance239.TextVAlignAsString = "Middle"
        Me.ChkAllowRunningDoNotDeploy.Appearance = Appearance239
        Me.ChkAllowRunningDoNotDeploy.AutoSize = True
        Me.ChkAllowRunningDoNotDeploy.BackColor = System.Drawing.Color.Transparent
        Me.ChkAllowRunningDoNotDeploy.BackColorInternal = System.Drawing.Color.Transparent
        Me.ChkAllowRunningDoNotDeploy.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkAllowRunningDoNotDeploy.Location = New System.Drawing.Point(957, 41)
        Me.ChkAllowRunningDoNotDeploy.Name = "ChkAllowRunningDoNotDeploy"
        Me.ChkAllowRunningDoNotDeploy.Size = New System.Drawing.Size(230, 17)
        Me.ChkAllowRunningDoNotDeploy.TabIndex = 12
        Me.ChkAllowRunningDoNotDeploy.Text = "Allow Running Locally and Do Not Deploy"
        Me.ChkAllowRunningDoNotDeploy.UseAppStyling = False
        '
        'BtnExportSteps
        '
        Me.BtnExportSteps.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnExportSteps.Location = New System.Drawing.Point(1193, 37)
        Me.BtnExportSteps.Name = "BtnExportSteps"
        Me.BtnExportSteps.Size = New System.Drawing.Size(92, 23)
        Me.BtnExportSteps.TabIndex = 11
        Me.BtnExportSteps.Text = "Export Steps"
        '
        'TbHelpReminder
        '
        Appearance240.TextVAlignAsString = "Middle"
        Me.TbHelpReminder.Appearance = Appearance240
        Me.TbHelpReminder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TbHelpReminder.Location = New System.Drawing.Point(3, 12)
        Me.TbHelpReminder.Multiline = True
        Me.TbHelpReminder.Name = "TbHelpReminder"
        Me.TbHelpReminder.ReadOnly = True
        Me.TbHelpReminder.ShowOverflowIndicator = True
        Me.TbHelpReminder.Size = New System.Drawing.Size(644, 47)
        Me.TbHelpReminder.TabIndex = 10
        Me.TbHelpReminder.Text = "Enter Helpt Text"
        Me.TbHelpReminder.UseAppStyling = False
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(679, 14)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(159, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label4, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Package Id to recover previous:"
        UltraToolTipInfo17.ToolTipText = "Leave empty to get the last one"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.Label4, UltraToolTipInfo17)
        '
        'TbPackageId
        '
        Me.TbPackageId.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TbPackageId.Location = New System.Drawing.Point(847, 10)
        Me.TbPackageId.Name = "TbPackageId"
        Me.TbPackageId.Size = New System.Drawing.Size(38, 21)
        Me.TbPackageId.TabIndex = 8
        '
        'BtnRefreshFromClould
        '
        Me.BtnRefreshFromClould.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnRefreshFromClould.Location = New System.Drawing.Point(972, 10)
        Me.BtnRefreshFromClould.Name = "BtnRefreshFromClould"
        Me.BtnRefreshFromClould.Size = New System.Drawing.Size(117, 23)
        Me.BtnRefreshFromClould.TabIndex = 6
        Me.BtnRefreshFromClould.Text = "Refresh From Cloud"
        '
        'BtnLoadFromFile
        '
        Me.BtnLoadFromFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnLoadFromFile.Location = New System.Drawing.Point(1095, 10)
        Me.BtnLoadFromFile.Name = "BtnLoadFromFile"
        Me.BtnLoadFromFile.Size = New System.Drawing.Size(92, 23)
        Me.BtnLoadFromFile.TabIndex = 5
        Me.BtnLoadFromFile.Text = "Load From File"
        '
        'LblPoAccrualPackageSummary
        '
        Me.LblPoAccrualPackageSummary.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblPoAccrualPackageSummary.AutoSize = True
        Me.LblPoAccrualPackageSummary.BackColor = System.Drawing.Color.Transparent
        Me.LblPoAccrualPackageSummary.Location = New System.Drawing.Point(687, 41)
        Me.LblPoAccrualPackageSummary.Name = "LblPoAccrualPackageSummary"
        Me.LblPoAccrualPackageSummary.Size = New System.Drawing.Size(10, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LblPoAccrualPackageSummary, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LblPoAccrualPackageSummary.TabIndex = 3
        Me.LblPoAccrualPackageSummary.Text = "."
        Me.LblPoAccrualPackageSummary.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BtnSaveRules
        '
        Me.BtnSaveRules.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnSaveRules.Location = New System.Drawing.Point(1193, 10)
        Me.BtnSaveRules.Name = "BtnSaveRules"
        Me.BtnSaveRules.Size = New System.Drawing.Size(94, 23)
        Me.BtnSaveRules.TabIndex = 1
        Me.BtnSaveRules.Text = "Save Changes"
        '
        'BtnAddNewRule
        '
        Me.BtnAddNewRule.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnAddNewRule.Location = New System.Drawing.Point(891, 10)
        Me.BtnAddNewRule.Name = "BtnAddNewRule"
        Me.BtnAddNewRule.Size = New System.Drawing.Size(75, 23)
        Me.BtnAddNewRule.TabIndex = 0
        Me.BtnAddNewRule.Text = "Add Step"
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.DGV_RESULTS)
        Me.UltraTabPageControl2.Controls.Add(Me.SplitterResultHorizontal)
        Me.UltraTabPageControl2.Controls.Add(Me.PanelExcutionRulesAndExplanation)
        Me.UltraTabPageControl2.Controls.Add(Me.PanelResultsTopWithLabels)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(1294, 575)
        '
        'DGV_RESULTS
        '
        Me.DGV_RESULTS.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.Yes
        Me.DGV_RESULTS.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_RESULTS.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_RESULTS.DisplayLayout.Override.AllowRowSummaries = Infragistics.Win.UltraWinGrid.AllowRowSummaries.SingleSummary
        Me.DGV_RESULTS.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_RESULTS.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_RESULTS.DisplayLayout.Override.SummaryDisplayArea = CType(112, Infragistics.Win.UltraWinGrid.SummaryDisplayAreas)
        Me.DGV_RESULTS.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DGV_RESULTS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_RESULTS.Location = New System.Drawing.Point(0, 234)
        Me.DGV_RESULTS.Name = "DGV_RESULTS"
        Me.DGV_RESULTS.Size = New System.Drawing.Size(1294, 341)
        Me.DGV_RESULTS.TabIndex = 3
        Me.DGV_RESULTS.Text = "Results"
        '
        'SplitterResultHorizontal
        '
        Me.SplitterResultHorizontal.BackColor = System.Drawing.SystemColors.Control
        Me.SplitterResultHorizontal.Dock = System.Windows.Forms.DockStyle.Top
        Me.SplitterResultHorizontal.Location = New System.Drawing.Point(0, 228)
        Me.SplitterResultHorizontal.Name = "SplitterResultHorizontal"
        Me.SplitterResultHorizontal.RestoreExtent = 177
        Me.SplitterResultHorizontal.Size = New System.Drawing.Size(1294, 6)
        Me.SplitterResultHorizontal.TabIndex = 2
        '
        'PanelExcutionRulesAndExplanation
        '
        '
        'PanelExcutionRulesAndExplanation.ClientArea
        '
        Me.PanelExcutionRulesAndExplanation.ClientArea.Controls.Add(Me.ElementHostExplanationExecution)
        Me.PanelExcutionRulesAndExplanation.ClientArea.Controls.Add(Me.UltraSplitterVerticalTopSmallExecution)
        Me.PanelExcutionRulesAndExplanation.ClientArea.Controls.Add(Me.DGV_RULES_EXECUTION)
        Me.PanelExcutionRulesAndExplanation.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelExcutionRulesAndExplanation.Location = New System.Drawing.Point(0, 36)
        Me.PanelExcutionRulesAndExplanation.Name = "PanelExcutionRulesAndExplanation"
        Me.PanelExcutionRulesAndExplanation.Size = New System.Drawing.Size(1294, 192)
        Me.PanelExcutionRulesAndExplanation.TabIndex = 7
        '
        'ElementHostExplanationExecution
        '
        Me.ElementHostExplanationExecution.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ElementHostExplanationExecution.Location = New System.Drawing.Point(768, 0)
        Me.ElementHostExplanationExecution.Name = "ElementHostExplanationExecution"
        Me.ElementHostExplanationExecution.Size = New System.Drawing.Size(526, 192)
        Me.InboxControlStyler1.SetStyleSettings(Me.ElementHostExplanationExecution, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.ElementHostExplanationExecution.TabIndex = 10
        Me.ElementHostExplanationExecution.Child = Me.UC_TextEditorExplanationExecution
        '
        'UltraSplitterVerticalTopSmallExecution
        '
        Me.UltraSplitterVerticalTopSmallExecution.BackColor = System.Drawing.SystemColors.Control
        Me.UltraSplitterVerticalTopSmallExecution.DragIndicatorColor = System.Drawing.Color.Red
        Me.UltraSplitterVerticalTopSmallExecution.Location = New System.Drawing.Point(762, 0)
        Me.UltraSplitterVerticalTopSmallExecution.Name = "UltraSplitterVerticalTopSmallExecution"
        Me.UltraSplitterVerticalTopSmallExecution.RestoreExtent = 619
        Me.UltraSplitterVerticalTopSmallExecution.Size = New System.Drawing.Size(6, 192)
        Me.UltraSplitterVerticalTopSmallExecution.TabIndex = 7
        Me.UltraSplitterVerticalTopSmallExecution.UseAppStyling = False
        '
        'DGV_RULES_EXECUTION
        '
        Me.DGV_RULES_EXECUTION.DataBindings.Add(New System.Windows.Forms.Binding("Size", My.MySettings.Default, "AuditsRulesGridSize", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.DGV_RULES_EXECUTION.DataMember = "PoAccrualProcessingSteps"
        Me.DGV_RULES_EXECUTION.DataSource = Me.POAccrualProcessorBindingSource
        Me.DGV_RULES_EXECUTION.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn814.Header.VisiblePosition = 0
        UltraGridColumn814.Hidden = True
        UltraGridColumn814.Width = 43
        UltraGridColumn815.Header.VisiblePosition = 1
        UltraGridColumn815.Hidden = True
        UltraGridColumn815.Width = 89
        UltraGridColumn816.Header.Caption = "Seq#"
        UltraGridColumn816.Header.VisiblePosition = 2
        UltraGridColumn816.MaxWidth = 65
        UltraGridColumn816.MinWidth = 40
        UltraGridColumn816.Width = 44
        UltraGridColumn817.Header.VisiblePosition = 3
        UltraGridColumn817.Width = 462
        UltraGridColumn818.Header.VisiblePosition = 4
        UltraGridColumn818.Hidden = True
        UltraGridColumn818.Width = 99
        UltraGridColumn819.Header.VisiblePosition = 5
        UltraGridColumn819.Hidden = True
        UltraGridColumn819.Width = 115
        UltraGridColumn820.Header.VisiblePosition = 6
        UltraGridColumn820.Hidden = True
        UltraGridColumn820.Width = 144
        UltraGridColumn821.Header.VisiblePosition = 7
        UltraGridColumn821.Hidden = True
        UltraGridColumn821.Width = 82
        UltraGridColumn822.Header.Caption = "Tot Records"
        UltraGridColumn822.Header.VisiblePosition = 9
        UltraGridColumn822.MaxWidth = 120
        UltraGridColumn822.MinWidth = 100
        Appearance263.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(254, Byte), Integer))
        Appearance263.ForeColor = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(172, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance264.BackColor = System.Drawing.Color.FromArgb(CType(CType(121, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(172, Byte), Integer))
        Appearance264.ForeColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(252, Byte), Integer))
        UltraGridColumn822.ValueBasedAppearance = ConditionValueAppearance96
        UltraGridColumn822.Width = 101
        UltraGridColumn823.Format = "C2"
        UltraGridColumn823.Header.VisiblePosition = 8
        UltraGridColumn823.MaxWidth = 140
        UltraGridColumn823.MinWidth = 90
        Appearance271.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(153, Byte), Integer))
        Appearance271.ForeColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(254, Byte), Integer))
        UltraGridColumn823.ValueBasedAppearance = ConditionValueAppearance98
        UltraGridColumn823.Width = 91
        UltraGridColumn824.Header.VisiblePosition = 10
        UltraGridColumn824.Hidden = True
        UltraGridColumn824.Width = 79
        UltraGridColumn825.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
        Appearance283.ImageHAlign = Infragistics.Win.HAlign.Center
        UltraGridColumn825.CellAppearance = Appearance283
        Appearance284.Image = CType(resources.GetObject("Appearance14.Image"), Object)
        Appearance284.ImageHAlign = Infragistics.Win.HAlign.Center
        UltraGridColumn825.CellButtonAppearance = Appearance284
        UltraGridColumn825.Header.Caption = "Run"
        UltraGridColumn825.Header.VisiblePosition = 11
        UltraGridColumn825.MaxWidth = 50
        UltraGridColumn825.MinWidth = 40
        UltraGridColumn825.NullText = ""
        UltraGridColumn825.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Button
        UltraGridColumn825.Width = 43
        UltraGridBand101.Columns.AddRange(New Object() {UltraGridColumn814, UltraGridColumn815, UltraGridColumn816, UltraGridColumn817, UltraGridColumn818, UltraGridColumn819, UltraGridColumn820, UltraGridColumn821, UltraGridColumn822, UltraGridColumn823, UltraGridColumn824, UltraGridColumn825})
        UltraGridBand101.Override.SummaryFooterCaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        UltraGridBand101.Summaries.AddRange(New Infragistics.Win.UltraWinGrid.SummarySettings() {SummarySettings17})
        UltraGridBand101.SummaryFooterCaption = ""
        Me.DGV_RULES_EXECUTION.DisplayLayout.BandsSerializer.Add(UltraGridBand101)
        Me.DGV_RULES_EXECUTION.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.Yes
        Me.DGV_RULES_EXECUTION.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_RULES_EXECUTION.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_RULES_EXECUTION.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_RULES_EXECUTION.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.DGV_RULES_EXECUTION.Dock = System.Windows.Forms.DockStyle.Left
        Me.DGV_RULES_EXECUTION.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_RULES_EXECUTION.Location = New System.Drawing.Point(0, 0)
        Me.DGV_RULES_EXECUTION.Name = "DGV_RULES_EXECUTION"
        Me.DGV_RULES_EXECUTION.Size = My.MySettings.Default.AuditsRulesGridSize
        Me.DGV_RULES_EXECUTION.TabIndex = 1
        '
        'PanelResultsTopWithLabels
        '
        '
        'PanelResultsTopWithLabels.ClientArea
        '
        Me.PanelResultsTopWithLabels.ClientArea.Controls.Add(Me.LblPoAccrualPackageSummaryExecution)
        Me.PanelResultsTopWithLabels.ClientArea.Controls.Add(Me.LblPoAccrualSummary)
        Me.PanelResultsTopWithLabels.ClientArea.Controls.Add(Me.LBL_NOW_DOING)
        Me.PanelResultsTopWithLabels.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelResultsTopWithLabels.Location = New System.Drawing.Point(0, 0)
        Me.PanelResultsTopWithLabels.Name = "PanelResultsTopWithLabels"
        Me.PanelResultsTopWithLabels.Size = New System.Drawing.Size(1294, 36)
        Me.PanelResultsTopWithLabels.TabIndex = 0
        '
        'LblPoAccrualPackageSummaryExecution
        '
        Me.LblPoAccrualPackageSummaryExecution.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblPoAccrualPackageSummaryExecution.AutoSize = True
        Me.LblPoAccrualPackageSummaryExecution.BackColor = System.Drawing.Color.Transparent
        Me.LblPoAccrualPackageSummaryExecution.Location = New System.Drawing.Point(1025, 11)
        Me.LblPoAccrualPackageSummaryExecution.Name = "LblPoAccrualPackageSummaryExecution"
        Me.LblPoAccrualPackageSummaryExecution.Size = New System.Drawing.Size(10, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LblPoAccrualPackageSummaryExecution, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LblPoAccrualPackageSummaryExecution.TabIndex = 8
        Me.LblPoAccrualPackageSummaryExecution.Text = "."
        '
        'LblPoAccrualSummary
        '
        Me.LblPoAccrualSummary.AutoSize = True
        Me.LblPoAccrualSummary.BackColor = System.Drawing.Color.Transparent
        Me.LblPoAccrualSummary.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblPoAccrualSummary.Location = New System.Drawing.Point(363, 11)
        Me.LblPoAccrualSummary.Name = "LblPoAccrualSummary"
        Me.LblPoAccrualSummary.Size = New System.Drawing.Size(131, 15)
        Me.InboxControlStyler1.SetStyleSettings(Me.LblPoAccrualSummary, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LblPoAccrualSummary.TabIndex = 7
        Me.LblPoAccrualSummary.Text = "PO Accrual Account"
        '
        'LBL_NOW_DOING
        '
        Me.LBL_NOW_DOING.AutoSize = True
        Me.LBL_NOW_DOING.BackColor = System.Drawing.Color.Transparent
        Me.LBL_NOW_DOING.Location = New System.Drawing.Point(15, 11)
        Me.LBL_NOW_DOING.Name = "LBL_NOW_DOING"
        Me.LBL_NOW_DOING.Size = New System.Drawing.Size(10, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LBL_NOW_DOING, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LBL_NOW_DOING.TabIndex = 6
        Me.LBL_NOW_DOING.Text = "."
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.UltraSpreadsheetPoAccrualImport)
        Me.UltraTabPageControl4.Controls.Add(Me.PanelExcelTop)
        Me.UltraTabPageControl4.Controls.Add(Me.DGV_RESULTS_SUMMARY)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(1294, 575)
        '
        'UltraSpreadsheetPoAccrualImport
        '
        Me.UltraSpreadsheetPoAccrualImport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraSpreadsheetPoAccrualImport.Location = New System.Drawing.Point(0, 52)
        Me.UltraSpreadsheetPoAccrualImport.Name = "UltraSpreadsheetPoAccrualImport"
        Me.UltraSpreadsheetPoAccrualImport.Size = New System.Drawing.Size(1294, 523)
        Me.UltraSpreadsheetPoAccrualImport.TabIndex = 1
        Me.UltraSpreadsheetPoAccrualImport.Text = "UltraSpreadsheet1"
        Me.UltraSpreadsheetPoAccrualImport.TextRenderingMode = CType(1, Infragistics.Win.TextRenderingMode)
        '
        'PanelExcelTop
        '
        '
        'PanelExcelTop.ClientArea
        '
        Me.PanelExcelTop.ClientArea.Controls.Add(Me.OP_ExcelTable)
        Me.PanelExcelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelExcelTop.Location = New System.Drawing.Point(0, 0)
        Me.PanelExcelTop.Name = "PanelExcelTop"
        Me.PanelExcelTop.Size = New System.Drawing.Size(1294, 52)
        Me.PanelExcelTop.TabIndex = 2
        '
        'OP_ExcelTable
        '
        Me.OP_ExcelTable.BorderStyle = CType(16, Infragistics.Win.UIElementBorderStyle)
        Me.OP_ExcelTable.CheckedIndex = 0
        Me.OP_ExcelTable.ItemOrigin = New System.Drawing.Point(3, 3)
        ValueListItem43.CheckState = System.Windows.Forms.CheckState.Checked
        ValueListItem43.DataValue = "Show Excel"
        ValueListItem43.DisplayText = "Show Excel"
        ValueListItem44.DataValue = "Show Table"
        ValueListItem44.DisplayText = "Show Table"
        Me.OP_ExcelTable.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem43, ValueListItem44})
        Me.OP_ExcelTable.Location = New System.Drawing.Point(10, 14)
        Me.OP_ExcelTable.Name = "OP_ExcelTable"
        Me.OP_ExcelTable.Size = New System.Drawing.Size(173, 24)
        Me.OP_ExcelTable.TabIndex = 0
        Me.OP_ExcelTable.Text = "Show Excel"
        '
        'DGV_RESULTS_SUMMARY
        '
        Me.DGV_RESULTS_SUMMARY.DataSource = Me.PO_ACCRUAL_FROM_VISUALBindingSource
        Appearance296.BackColor = System.Drawing.SystemColors.Window
        Appearance296.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DGV_RESULTS_SUMMARY.DisplayLayout.Appearance = Appearance296
        UltraGridColumn857.Header.VisiblePosition = 0
        UltraGridColumn858.Header.VisiblePosition = 1
        UltraGridColumn859.Header.VisiblePosition = 2
        UltraGridColumn860.Header.VisiblePosition = 3
        UltraGridColumn861.Header.VisiblePosition = 4
        UltraGridColumn862.Header.VisiblePosition = 5
        UltraGridColumn863.Header.VisiblePosition = 6
        UltraGridColumn864.Header.VisiblePosition = 7
        UltraGridBand129.Columns.AddRange(New Object() {UltraGridColumn857, UltraGridColumn858, UltraGridColumn859, UltraGridColumn860, UltraGridColumn861, UltraGridColumn862, UltraGridColumn863, UltraGridColumn864})
        Me.DGV_RESULTS_SUMMARY.DisplayLayout.BandsSerializer.Add(UltraGridBand129)
        Me.DGV_RESULTS_SUMMARY.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DGV_RESULTS_SUMMARY.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance297.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance297.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance297.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance297.BorderColor = System.Drawing.SystemColors.Window
        Me.DGV_RESULTS_SUMMARY.DisplayLayout.GroupByBox.Appearance = Appearance297
        Appearance298.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DGV_RESULTS_SUMMARY.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance298
        Me.DGV_RESULTS_SUMMARY.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance299.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance299.BackColor2 = System.Drawing.SystemColors.Control
        Appearance299.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance299.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DGV_RESULTS_SUMMARY.DisplayLayout.GroupByBox.PromptAppearance = Appearance299
        Me.DGV_RESULTS_SUMMARY.DisplayLayout.MaxColScrollRegions = 1
        Me.DGV_RESULTS_SUMMARY.DisplayLayout.MaxRowScrollRegions = 1
        Appearance300.BackColor = System.Drawing.SystemColors.Window
        Appearance300.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DGV_RESULTS_SUMMARY.DisplayLayout.Override.ActiveCellAppearance = Appearance300
        Appearance301.BackColor = System.Drawing.SystemColors.Highlight
        Appearance301.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DGV_RESULTS_SUMMARY.DisplayLayout.Override.ActiveRowAppearance = Appearance301
        Me.DGV_RESULTS_SUMMARY.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_RESULTS_SUMMARY.DisplayLayout.Override.AllowRowSummaries = Infragistics.Win.UltraWinGrid.AllowRowSummaries.BasedOnDataType
        Me.DGV_RESULTS_SUMMARY.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DGV_RESULTS_SUMMARY.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance302.BackColor = System.Drawing.SystemColors.Window
        Me.DGV_RESULTS_SUMMARY.DisplayLayout.Override.CardAreaAppearance = Appearance302
        Appearance303.BorderColor = System.Drawing.Color.Silver
        Appearance303.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DGV_RESULTS_SUMMARY.DisplayLayout.Override.CellAppearance = Appearance303
        Me.DGV_RESULTS_SUMMARY.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.DGV_RESULTS_SUMMARY.DisplayLayout.Override.CellPadding = 0
        Appearance304.BackColor = System.Drawing.SystemColors.Control
        Appearance304.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance304.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance304.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance304.BorderColor = System.Drawing.SystemColors.Window
        Me.DGV_RESULTS_SUMMARY.DisplayLayout.Override.GroupByRowAppearance = Appearance304
        Appearance305.TextHAlignAsString = "Left"
        Me.DGV_RESULTS_SUMMARY.DisplayLayout.Override.HeaderAppearance = Appearance305
        Me.DGV_RESULTS_SUMMARY.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        Me.DGV_RESULTS_SUMMARY.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
        Appearance306.BackColor = System.Drawing.SystemColors.Window
        Appearance306.BorderColor = System.Drawing.Color.Silver
        Me.DGV_RESULTS_SUMMARY.DisplayLayout.Override.RowAppearance = Appearance306
        Me.DGV_RESULTS_SUMMARY.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Appearance307.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DGV_RESULTS_SUMMARY.DisplayLayout.Override.TemplateAddRowAppearance = Appearance307
        Me.DGV_RESULTS_SUMMARY.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DGV_RESULTS_SUMMARY.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DGV_RESULTS_SUMMARY.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DGV_RESULTS_SUMMARY.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_RESULTS_SUMMARY.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_RESULTS_SUMMARY.Location = New System.Drawing.Point(0, 0)
        Me.DGV_RESULTS_SUMMARY.Name = "DGV_RESULTS_SUMMARY"
        Me.DGV_RESULTS_SUMMARY.Size = New System.Drawing.Size(1294, 575)
        Me.DGV_RESULTS_SUMMARY.TabIndex = 1
        Me.DGV_RESULTS_SUMMARY.Text = "UltraGrid1"
        '
        'PO_ACCRUAL_FROM_VISUALBindingSource
        '
        Me.PO_ACCRUAL_FROM_VISUALBindingSource.DataMember = "PO_ACCRUAL_FROM_VISUAL"
        Me.PO_ACCRUAL_FROM_VISUALBindingSource.DataSource = Me.DsPoAccrual
        '
        'DsPoAccrual
        '
        Me.DsPoAccrual.DataSetName = "DsPoAccrual"
        Me.DsPoAccrual.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'UltraTabPageControl5
        '
        Me.UltraTabPageControl5.Controls.Add(Me.PanelSummaryTop)
        Me.UltraTabPageControl5.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl5.Name = "UltraTabPageControl5"
        Me.UltraTabPageControl5.Size = New System.Drawing.Size(1294, 575)
        '
        'PanelSummaryTop
        '
        Me.PanelSummaryTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelSummaryTop.Location = New System.Drawing.Point(0, 0)
        Me.PanelSummaryTop.Name = "PanelSummaryTop"
        Me.PanelSummaryTop.Size = New System.Drawing.Size(1294, 87)
        Me.PanelSummaryTop.TabIndex = 0
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.TbUnaccounted)
        Me.UltraTabPageControl3.Controls.Add(Me.PanelSummary)
        Me.UltraTabPageControl3.Controls.Add(Me.TbTotSteps)
        Me.UltraTabPageControl3.Controls.Add(Me.UltraLabel7)
        Me.UltraTabPageControl3.Controls.Add(Me.PanelDatabase)
        Me.UltraTabPageControl3.Controls.Add(Me.UltraLabel6)
        Me.UltraTabPageControl3.Controls.Add(Me.PanelDates)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(1294, 575)
        '
        'TbUnaccounted
        '
        Appearance308.TextHAlignAsString = "Right"
        Me.TbUnaccounted.Appearance = Appearance308
        Me.TbUnaccounted.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.TbUnaccounted.Location = New System.Drawing.Point(484, 137)
        Me.TbUnaccounted.Name = "TbUnaccounted"
        Me.TbUnaccounted.ReadOnly = True
        Me.TbUnaccounted.Size = New System.Drawing.Size(85, 21)
        Me.TbUnaccounted.TabIndex = 125
        '
        'PanelSummary
        '
        Appearance309.BackColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(84, Byte), Integer), CType(CType(94, Byte), Integer))
        Appearance309.BorderAlpha = Infragistics.Win.Alpha.Transparent
        Me.PanelSummary.Appearance = Appearance309
        Me.PanelSummary.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        '
        'PanelSummary.ClientArea
        '
        Me.PanelSummary.ClientArea.Controls.Add(Me.TbDifference)
        Me.PanelSummary.ClientArea.Controls.Add(Me.TbSubLedgerTotalAmnt)
        Me.PanelSummary.ClientArea.Controls.Add(Me.TbPoAccrualAccBalanceEndingPeriod)
        Me.PanelSummary.ClientArea.Controls.Add(Me.UltraLabel5)
        Me.PanelSummary.ClientArea.Controls.Add(Me.UltraLabel3)
        Me.PanelSummary.ClientArea.Controls.Add(Me.UltraLabel4)
        Me.PanelSummary.Location = New System.Drawing.Point(364, 36)
        Me.PanelSummary.Name = "PanelSummary"
        Me.PanelSummary.Size = New System.Drawing.Size(217, 73)
        Me.PanelSummary.TabIndex = 147
        Me.PanelSummary.UseAppStyling = False
        '
        'TbDifference
        '
        Appearance310.TextHAlignAsString = "Right"
        Me.TbDifference.Appearance = Appearance310
        Me.TbDifference.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.TbDifference.Location = New System.Drawing.Point(120, 49)
        Me.TbDifference.Name = "TbDifference"
        Me.TbDifference.ReadOnly = True
        Me.TbDifference.Size = New System.Drawing.Size(85, 21)
        Me.TbDifference.TabIndex = 121
        '
        'TbSubLedgerTotalAmnt
        '
        Appearance311.TextHAlignAsString = "Right"
        Me.TbSubLedgerTotalAmnt.Appearance = Appearance311
        Me.TbSubLedgerTotalAmnt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.TbSubLedgerTotalAmnt.Location = New System.Drawing.Point(120, 27)
        Me.TbSubLedgerTotalAmnt.Name = "TbSubLedgerTotalAmnt"
        Me.TbSubLedgerTotalAmnt.ReadOnly = True
        Me.TbSubLedgerTotalAmnt.Size = New System.Drawing.Size(85, 21)
        Me.TbSubLedgerTotalAmnt.TabIndex = 120
        '
        'TbPoAccrualAccBalanceEndingPeriod
        '
        Appearance312.TextHAlignAsString = "Right"
        Me.TbPoAccrualAccBalanceEndingPeriod.Appearance = Appearance312
        Me.TbPoAccrualAccBalanceEndingPeriod.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.TbPoAccrualAccBalanceEndingPeriod.Location = New System.Drawing.Point(120, 5)
        Me.TbPoAccrualAccBalanceEndingPeriod.Name = "TbPoAccrualAccBalanceEndingPeriod"
        Me.TbPoAccrualAccBalanceEndingPeriod.ReadOnly = True
        Me.TbPoAccrualAccBalanceEndingPeriod.Size = New System.Drawing.Size(85, 21)
        Me.TbPoAccrualAccBalanceEndingPeriod.TabIndex = 119
        '
        'UltraLabel5
        '
        Appearance313.ForeColor = System.Drawing.Color.White
        Appearance313.TextHAlignAsString = "Right"
        Appearance313.TextVAlignAsString = "Middle"
        Me.UltraLabel5.Appearance = Appearance313
        Me.UltraLabel5.AutoSize = True
        Me.UltraLabel5.Location = New System.Drawing.Point(51, 51)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(59, 14)
        Me.UltraLabel5.TabIndex = 118
        Me.UltraLabel5.Text = "Difference:"
        Me.UltraLabel5.UseAppStyling = False
        '
        'UltraLabel3
        '
        Appearance314.ForeColor = System.Drawing.Color.White
        Appearance314.TextHAlignAsString = "Right"
        Appearance314.TextVAlignAsString = "Middle"
        Me.UltraLabel3.Appearance = Appearance314
        Me.UltraLabel3.AutoSize = True
        Me.UltraLabel3.Location = New System.Drawing.Point(4, 9)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(106, 14)
        Me.UltraLabel3.TabIndex = 116
        Me.UltraLabel3.Text = "PO Accrual Acc Bal:"
        Me.UltraLabel3.UseAppStyling = False
        '
        'UltraLabel4
        '
        Appearance315.ForeColor = System.Drawing.Color.White
        Appearance315.TextHAlignAsString = "Right"
        Appearance315.TextVAlignAsString = "Middle"
        Me.UltraLabel4.Appearance = Appearance315
        Me.UltraLabel4.AutoSize = True
        Me.UltraLabel4.Location = New System.Drawing.Point(14, 30)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(96, 14)
        Me.UltraLabel4.TabIndex = 113
        Me.UltraLabel4.Text = "Sub-Ledger Amnt:"
        Me.UltraLabel4.UseAppStyling = False
        '
        'TbTotSteps
        '
        Appearance316.TextHAlignAsString = "Right"
        Me.TbTotSteps.Appearance = Appearance316
        Me.TbTotSteps.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.TbTotSteps.Location = New System.Drawing.Point(484, 115)
        Me.TbTotSteps.Name = "TbTotSteps"
        Me.TbTotSteps.ReadOnly = True
        Me.TbTotSteps.Size = New System.Drawing.Size(85, 21)
        Me.TbTotSteps.TabIndex = 124
        '
        'UltraLabel7
        '
        Appearance317.ForeColor = System.Drawing.Color.White
        Appearance317.TextHAlignAsString = "Right"
        Appearance317.TextVAlignAsString = "Middle"
        Me.UltraLabel7.Appearance = Appearance317
        Me.UltraLabel7.AutoSize = True
        Me.UltraLabel7.Location = New System.Drawing.Point(402, 140)
        Me.UltraLabel7.Name = "UltraLabel7"
        Me.UltraLabel7.Size = New System.Drawing.Size(74, 14)
        Me.UltraLabel7.TabIndex = 123
        Me.UltraLabel7.Text = "Unaccounted:"
        Me.UltraLabel7.UseAppStyling = False
        '
        'PanelDatabase
        '
        Appearance318.BackColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(84, Byte), Integer), CType(CType(94, Byte), Integer))
        Appearance318.BorderAlpha = Infragistics.Win.Alpha.Transparent
        Me.PanelDatabase.Appearance = Appearance318
        Me.PanelDatabase.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        '
        'PanelDatabase.ClientArea
        '
        Me.PanelDatabase.ClientArea.Controls.Add(Me.LblSite)
        Me.PanelDatabase.ClientArea.Controls.Add(Me.UltraLabel2)
        Me.PanelDatabase.ClientArea.Controls.Add(Me.CMBO_SITE)
        Me.PanelDatabase.ClientArea.Controls.Add(Me.CMBO_DATABASES)
        Me.PanelDatabase.Location = New System.Drawing.Point(1085, 54)
        Me.PanelDatabase.Name = "PanelDatabase"
        Me.PanelDatabase.Size = New System.Drawing.Size(193, 73)
        Me.PanelDatabase.TabIndex = 146
        Me.PanelDatabase.UseAppStyling = False
        '
        'LblSite
        '
        Appearance319.ForeColor = System.Drawing.Color.White
        Appearance319.TextHAlignAsString = "Right"
        Appearance319.TextVAlignAsString = "Middle"
        Me.LblSite.Appearance = Appearance319
        Me.LblSite.AutoSize = True
        Me.LblSite.Location = New System.Drawing.Point(21, 50)
        Me.LblSite.Name = "LblSite"
        Me.LblSite.Size = New System.Drawing.Size(39, 14)
        Me.LblSite.TabIndex = 114
        Me.LblSite.Text = "Site Id:"
        Me.LblSite.UseAppStyling = False
        '
        'UltraLabel2
        '
        Appearance320.ForeColor = System.Drawing.Color.White
        Appearance320.TextHAlignAsString = "Right"
        Appearance320.TextVAlignAsString = "Middle"
        Me.UltraLabel2.Appearance = Appearance320
        Me.UltraLabel2.AutoSize = True
        Me.UltraLabel2.Location = New System.Drawing.Point(4, 17)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(56, 14)
        Me.UltraLabel2.TabIndex = 113
        Me.UltraLabel2.Text = "Database:"
        Me.UltraLabel2.UseAppStyling = False
        '
        'CMBO_SITE
        '
        Me.CMBO_SITE.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CMBO_SITE.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.CMBO_SITE.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMBO_SITE.Location = New System.Drawing.Point(66, 41)
        Me.CMBO_SITE.Name = "CMBO_SITE"
        Me.CMBO_SITE.Size = New System.Drawing.Size(120, 28)
        Me.CMBO_SITE.TabIndex = 112
        '
        'CMBO_DATABASES
        '
        Me.CMBO_DATABASES.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CMBO_DATABASES.AutoSize = False
        Me.CMBO_DATABASES.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.CMBO_DATABASES.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMBO_DATABASES.Location = New System.Drawing.Point(66, 8)
        Me.CMBO_DATABASES.Name = "CMBO_DATABASES"
        Me.CMBO_DATABASES.Size = New System.Drawing.Size(120, 28)
        Me.CMBO_DATABASES.TabIndex = 3
        '
        'UltraLabel6
        '
        Appearance321.ForeColor = System.Drawing.Color.White
        Appearance321.TextHAlignAsString = "Right"
        Appearance321.TextVAlignAsString = "Middle"
        Me.UltraLabel6.Appearance = Appearance321
        Me.UltraLabel6.AutoSize = True
        Me.UltraLabel6.Location = New System.Drawing.Point(412, 118)
        Me.UltraLabel6.Name = "UltraLabel6"
        Me.UltraLabel6.Size = New System.Drawing.Size(65, 14)
        Me.UltraLabel6.TabIndex = 122
        Me.UltraLabel6.Text = "Total Steps:"
        Me.UltraLabel6.UseAppStyling = False
        '
        'PanelDates
        '
        Appearance322.BackColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(84, Byte), Integer), CType(CType(94, Byte), Integer))
        Appearance322.BorderAlpha = Infragistics.Win.Alpha.Transparent
        Me.PanelDates.Appearance = Appearance322
        Me.PanelDates.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        '
        'PanelDates.ClientArea
        '
        Me.PanelDates.ClientArea.Controls.Add(Me.CMBO_END_DATE)
        Me.PanelDates.ClientArea.Controls.Add(Me.CMBO_START_DATE)
        Me.PanelDates.ClientArea.Controls.Add(Me.UltraLabel1)
        Me.PanelDates.ClientArea.Controls.Add(Me.LBL_DATE_START)
        Me.PanelDates.Location = New System.Drawing.Point(144, 36)
        Me.PanelDates.Name = "PanelDates"
        Me.PanelDates.Size = New System.Drawing.Size(200, 73)
        Me.PanelDates.TabIndex = 145
        Me.PanelDates.UseAppStyling = False
        '
        'CMBO_END_DATE
        '
        Appearance323.BackColor = System.Drawing.SystemColors.Window
        Appearance323.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.CMBO_END_DATE.DisplayLayout.Appearance = Appearance323
        UltraGridBand130.ColHeadersVisible = False
        UltraGridColumn865.Header.VisiblePosition = 0
        UltraGridColumn865.Hidden = True
        UltraGridColumn866.Header.VisiblePosition = 1
        UltraGridColumn866.Hidden = True
        UltraGridColumn867.Header.VisiblePosition = 2
        UltraGridColumn867.Hidden = True
        UltraGridColumn868.Header.VisiblePosition = 3
        UltraGridColumn868.Hidden = True
        UltraGridColumn869.Header.VisiblePosition = 4
        UltraGridBand130.Columns.AddRange(New Object() {UltraGridColumn865, UltraGridColumn866, UltraGridColumn867, UltraGridColumn868, UltraGridColumn869})
        UltraGridBand130.Header.Caption = ""
        Me.CMBO_END_DATE.DisplayLayout.BandsSerializer.Add(UltraGridBand130)
        Me.CMBO_END_DATE.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.CMBO_END_DATE.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance324.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance324.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance324.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance324.BorderColor = System.Drawing.SystemColors.Window
        Me.CMBO_END_DATE.DisplayLayout.GroupByBox.Appearance = Appearance324
        Appearance325.ForeColor = System.Drawing.SystemColors.GrayText
        Me.CMBO_END_DATE.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance325
        Me.CMBO_END_DATE.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance326.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance326.BackColor2 = System.Drawing.SystemColors.Control
        Appearance326.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance326.ForeColor = System.Drawing.SystemColors.GrayText
        Me.CMBO_END_DATE.DisplayLayout.GroupByBox.PromptAppearance = Appearance326
        Me.CMBO_END_DATE.DisplayLayout.MaxColScrollRegions = 1
        Me.CMBO_END_DATE.DisplayLayout.MaxRowScrollRegions = 1
        Appearance327.BackColor = System.Drawing.SystemColors.Window
        Appearance327.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMBO_END_DATE.DisplayLayout.Override.ActiveCellAppearance = Appearance327
        Appearance328.BackColor = System.Drawing.SystemColors.Highlight
        Appearance328.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.CMBO_END_DATE.DisplayLayout.Override.ActiveRowAppearance = Appearance328
        Me.CMBO_END_DATE.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.CMBO_END_DATE.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance329.BackColor = System.Drawing.SystemColors.Window
        Me.CMBO_END_DATE.DisplayLayout.Override.CardAreaAppearance = Appearance329
        Appearance330.BorderColor = System.Drawing.Color.Silver
        Appearance330.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.CMBO_END_DATE.DisplayLayout.Override.CellAppearance = Appearance330
        Me.CMBO_END_DATE.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.CMBO_END_DATE.DisplayLayout.Override.CellPadding = 0
        Appearance331.BackColor = System.Drawing.SystemColors.Control
        Appearance331.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance331.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance331.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance331.BorderColor = System.Drawing.SystemColors.Window
        Me.CMBO_END_DATE.DisplayLayout.Override.GroupByRowAppearance = Appearance331
        Appearance332.TextHAlignAsString = "Left"
        Me.CMBO_END_DATE.DisplayLayout.Override.HeaderAppearance = Appearance332
        Me.CMBO_END_DATE.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        Me.CMBO_END_DATE.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance333.BackColor = System.Drawing.SystemColors.Window
        Appearance333.BorderColor = System.Drawing.Color.Silver
        Me.CMBO_END_DATE.DisplayLayout.Override.RowAppearance = Appearance333
        Me.CMBO_END_DATE.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance334.BackColor = System.Drawing.SystemColors.ControlLight
        Me.CMBO_END_DATE.DisplayLayout.Override.TemplateAddRowAppearance = Appearance334
        Me.CMBO_END_DATE.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.CMBO_END_DATE.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.CMBO_END_DATE.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.CMBO_END_DATE.DisplayMember = "END_DATE"
        Me.CMBO_END_DATE.DisplayStyle = CType(9, Infragistics.Win.EmbeddableElementDisplayStyle)
        Me.CMBO_END_DATE.Location = New System.Drawing.Point(71, 43)
        Me.CMBO_END_DATE.Name = "CMBO_END_DATE"
        Me.CMBO_END_DATE.Size = New System.Drawing.Size(109, 22)
        Me.CMBO_END_DATE.TabIndex = 105
        Me.CMBO_END_DATE.ValueMember = "END_DATE"
        '
        'CMBO_START_DATE
        '
        Appearance335.BackColor = System.Drawing.SystemColors.Window
        Appearance335.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.CMBO_START_DATE.DisplayLayout.Appearance = Appearance335
        UltraGridBand131.ColHeadersVisible = False
        UltraGridColumn870.Header.VisiblePosition = 0
        UltraGridColumn870.Hidden = True
        UltraGridColumn871.Header.VisiblePosition = 1
        UltraGridColumn871.Hidden = True
        UltraGridColumn872.Header.VisiblePosition = 2
        UltraGridColumn872.Hidden = True
        UltraGridColumn873.Header.VisiblePosition = 3
        UltraGridColumn874.Header.VisiblePosition = 4
        UltraGridColumn874.Hidden = True
        UltraGridBand131.Columns.AddRange(New Object() {UltraGridColumn870, UltraGridColumn871, UltraGridColumn872, UltraGridColumn873, UltraGridColumn874})
        UltraGridBand131.GroupHeadersVisible = False
        UltraGridBand131.Header.Caption = ""
        Me.CMBO_START_DATE.DisplayLayout.BandsSerializer.Add(UltraGridBand131)
        Me.CMBO_START_DATE.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.CMBO_START_DATE.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance336.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance336.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance336.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance336.BorderColor = System.Drawing.SystemColors.Window
        Me.CMBO_START_DATE.DisplayLayout.GroupByBox.Appearance = Appearance336
        Appearance337.ForeColor = System.Drawing.SystemColors.GrayText
        Me.CMBO_START_DATE.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance337
        Me.CMBO_START_DATE.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance338.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance338.BackColor2 = System.Drawing.SystemColors.Control
        Appearance338.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance338.ForeColor = System.Drawing.SystemColors.GrayText
        Me.CMBO_START_DATE.DisplayLayout.GroupByBox.PromptAppearance = Appearance338
        Me.CMBO_START_DATE.DisplayLayout.MaxColScrollRegions = 1
        Me.CMBO_START_DATE.DisplayLayout.MaxRowScrollRegions = 1
        Appearance339.BackColor = System.Drawing.SystemColors.Window
        Appearance339.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMBO_START_DATE.DisplayLayout.Override.ActiveCellAppearance = Appearance339
        Appearance340.BackColor = System.Drawing.SystemColors.Highlight
        Appearance340.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.CMBO_START_DATE.DisplayLayout.Override.ActiveRowAppearance = Appearance340
        Me.CMBO_START_DATE.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.CMBO_START_DATE.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance341.BackColor = System.Drawing.SystemColors.Window
        Me.CMBO_START_DATE.DisplayLayout.Override.CardAreaAppearance = Appearance341
        Appearance342.BorderColor = System.Drawing.Color.Silver
        Appearance342.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.CMBO_START_DATE.DisplayLayout.Override.CellAppearance = Appearance342
        Me.CMBO_START_DATE.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.CMBO_START_DATE.DisplayLayout.Override.CellPadding = 0
        Appearance343.BackColor = System.Drawing.SystemColors.Control
        Appearance343.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance343.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance343.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance343.BorderColor = System.Drawing.SystemColors.Window
        Me.CMBO_START_DATE.DisplayLayout.Override.GroupByRowAppearance = Appearance343
        Appearance344.TextHAlignAsString = "Left"
        Me.CMBO_START_DATE.DisplayLayout.Override.HeaderAppearance = Appearance344
        Me.CMBO_START_DATE.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        Me.CMBO_START_DATE.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Me.CMBO_START_DATE.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance345.BackColor = System.Drawing.SystemColors.ControlLight
        Me.CMBO_START_DATE.DisplayLayout.Override.TemplateAddRowAppearance = Appearance345
        Me.CMBO_START_DATE.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.CMBO_START_DATE.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.CMBO_START_DATE.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.CMBO_START_DATE.DisplayMember = "BEGIN_DATE"
        Me.CMBO_START_DATE.DisplayStyle = CType(9, Infragistics.Win.EmbeddableElementDisplayStyle)
        Me.CMBO_START_DATE.Location = New System.Drawing.Point(71, 11)
        Me.CMBO_START_DATE.Name = "CMBO_START_DATE"
        Me.CMBO_START_DATE.Size = New System.Drawing.Size(109, 22)
        Me.CMBO_START_DATE.TabIndex = 104
        Me.CMBO_START_DATE.ValueMember = "BEGIN_DATE"
        '
        'UltraLabel1
        '
        Appearance346.ForeColor = System.Drawing.Color.White
        Appearance346.TextHAlignAsString = "Right"
        Appearance346.TextVAlignAsString = "Middle"
        Me.UltraLabel1.Appearance = Appearance346
        Me.UltraLabel1.AutoSize = True
        Me.UltraLabel1.Location = New System.Drawing.Point(7, 48)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(54, 14)
        Me.UltraLabel1.TabIndex = 103
        Me.UltraLabel1.Text = "End Date:"
        Me.UltraLabel1.UseAppStyling = False
        '
        'LBL_DATE_START
        '
        Appearance347.ForeColor = System.Drawing.Color.White
        Appearance347.TextHAlignAsString = "Right"
        Appearance347.TextVAlignAsString = "Middle"
        Me.LBL_DATE_START.Appearance = Appearance347
        Me.LBL_DATE_START.AutoSize = True
        Me.LBL_DATE_START.Location = New System.Drawing.Point(7, 15)
        Me.LBL_DATE_START.Name = "LBL_DATE_START"
        Me.LBL_DATE_START.Size = New System.Drawing.Size(58, 14)
        Me.LBL_DATE_START.TabIndex = 98
        Me.LBL_DATE_START.Text = "Start Date:"
        Me.LBL_DATE_START.UseAppStyling = False
        '
        'MainTabControl
        '
        Me.MainTabControl.Controls.Add(Me.UltraTabPageControl1)
        Me.MainTabControl.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.MainTabControl.Controls.Add(Me.UltraTabPageControl2)
        Me.MainTabControl.Controls.Add(Me.UltraTabPageControl3)
        Me.MainTabControl.Controls.Add(Me.UltraTabPageControl4)
        Me.MainTabControl.Controls.Add(Me.UltraTabPageControl5)
        Me.MainTabControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainTabControl.Location = New System.Drawing.Point(0, 0)
        Me.MainTabControl.Name = "MainTabControl"
        Me.MainTabControl.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.MainTabControl.Size = New System.Drawing.Size(1298, 601)
        Me.MainTabControl.TabIndex = 6
        UltraTab60.Key = "StepDefinitions_TORSATRA_ONLY"
        UltraTab60.TabPage = Me.UltraTabPageControl1
        UltraTab60.Text = "Step Definitions (TORSATRA)"
        UltraTab61.Key = "Reconciliation"
        UltraTab61.TabPage = Me.UltraTabPageControl2
        UltraTab61.Text = "Reconciliation"
        UltraTab62.Key = "PO Accrual Import from Visual"
        UltraTab62.TabPage = Me.UltraTabPageControl4
        UltraTab62.Text = "PO Accrual Import from Visual"
        UltraTab63.TabPage = Me.UltraTabPageControl5
        UltraTab63.Text = "Summary"
        UltraTab63.Visible = False
        UltraTab64.TabPage = Me.UltraTabPageControl3
        UltraTab64.Text = "Hidden Controls"
        UltraTab64.Visible = False
        Me.MainTabControl.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab60, UltraTab61, UltraTab62, UltraTab63, UltraTab64})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(1294, 575)
        '
        'FPOAccrual2_Fill_Panel
        '
        '
        'FPOAccrual2_Fill_Panel.ClientArea
        '
        Me.FPOAccrual2_Fill_Panel.ClientArea.Controls.Add(Me.MainTabControl)
        Me.FPOAccrual2_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.FPOAccrual2_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FPOAccrual2_Fill_Panel.Location = New System.Drawing.Point(1, 147)
        Me.FPOAccrual2_Fill_Panel.Name = "FPOAccrual2_Fill_Panel"
        Me.FPOAccrual2_Fill_Panel.Size = New System.Drawing.Size(1298, 601)
        Me.FPOAccrual2_Fill_Panel.TabIndex = 18
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.AutoPopDelay = 100000000
        Me.UltraToolTipManager1.ContainingControl = Me
        Me.UltraToolTipManager1.InitialDelay = 50
        '
        '_FPOAccrual2_Toolbars_Dock_Area_Left
        '
        Me._FPOAccrual2_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._FPOAccrual2_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._FPOAccrual2_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._FPOAccrual2_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FPOAccrual2_Toolbars_Dock_Area_Left.InitialResizeAreaExtent = 1
        Me._FPOAccrual2_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 147)
        Me._FPOAccrual2_Toolbars_Dock_Area_Left.Name = "_FPOAccrual2_Toolbars_Dock_Area_Left"
        Me._FPOAccrual2_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(1, 601)
        Me._FPOAccrual2_Toolbars_Dock_Area_Left.ToolbarsManager = Me.ultraToolbarsManagerPoAccrual
        Me._FPOAccrual2_Toolbars_Dock_Area_Left.UseAppStyling = False
        '
        'ultraToolbarsManagerPoAccrual
        '
        Me.ultraToolbarsManagerPoAccrual.AlwaysShowMenusExpanded = Infragistics.Win.DefaultableBoolean.[True]
        Me.ultraToolbarsManagerPoAccrual.DesignerFlags = 1
        Me.ultraToolbarsManagerPoAccrual.DockWithinContainer = Me
        Me.ultraToolbarsManagerPoAccrual.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        Me.ultraToolbarsManagerPoAccrual.LockToolbars = True
        Me.ultraToolbarsManagerPoAccrual.MenuAnimationStyle = Infragistics.Win.UltraWinToolbars.MenuAnimationStyle.GlideDown
        Me.ultraToolbarsManagerPoAccrual.Office2007UICompatibility = False
        Me.ultraToolbarsManagerPoAccrual.Ribbon.AllowAutoHide = Infragistics.Win.DefaultableBoolean.[False]
        Me.ultraToolbarsManagerPoAccrual.Ribbon.Caption = "PO Accrual"
        Appearance172.BackColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer))
        Appearance172.FontData.SizeInPoints = 9.0!
        Me.ultraToolbarsManagerPoAccrual.Ribbon.CaptionAreaAppearance = Appearance172
        Me.ultraToolbarsManagerPoAccrual.Ribbon.FileMenuStyle = Infragistics.Win.UltraWinToolbars.FileMenuStyle.None
        Appearance173.FontData.SizeInPoints = 7.5!
        Appearance173.ForeColor = System.Drawing.Color.White
        Me.ultraToolbarsManagerPoAccrual.Ribbon.GroupSettings.CaptionAppearance = Appearance173
        Appearance174.BackColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(126, Byte), Integer), CType(CType(123, Byte), Integer))
        Appearance174.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Appearance174.BorderAlpha = Infragistics.Win.Alpha.Opaque
        Appearance174.BorderColor = System.Drawing.Color.FromArgb(CType(CType(67, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(152, Byte), Integer))
        Appearance174.ForeColor = System.Drawing.Color.White
        Me.ultraToolbarsManagerPoAccrual.Ribbon.GroupSettings.HotTrackAppearance = Appearance174
        Appearance175.ForeColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(187, Byte), Integer), CType(CType(191, Byte), Integer))
        Me.ultraToolbarsManagerPoAccrual.Ribbon.GroupSettings.ToolAppearance = Appearance175
        RibbonTab20.Caption = "Financial Audits"
        RibbonGroup44.Caption = ""
        RibbonGroup44.MergeOrder = 10
        RibbonGroup44.PreferredToolSize = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool194.InstanceProps.IsFirstInGroup = True
        ButtonTool194.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool195.InstanceProps.IsFirstInGroup = True
        ControlContainerTool24.CanSetWidth = True
        ControlContainerTool24.ControlName = "PanelDates"
        ControlContainerTool24.InstanceProps.IsFirstInGroup = True
        ControlContainerTool24.InstanceProps.Width = 236
        ButtonTool196.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup44.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool194, ButtonTool195, ControlContainerTool24, ButtonTool196})
        RibbonGroup45.Caption = ""
        RibbonGroup45.MergeOrder = 12
        RibbonGroup45.PreferredToolSize = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool197.InstanceProps.IsFirstInGroup = True
        ButtonTool198.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ControlContainerTool25.ControlName = "PanelSummary"
        ControlContainerTool25.InstanceProps.IsFirstInGroup = True
        ControlContainerTool25.InstanceProps.Width = 217
        RibbonGroup45.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool197, ButtonTool198, ControlContainerTool25})
        RibbonGroup46.Caption = ""
        RibbonGroup46.MergeOrder = 100
        RibbonGroup46.PreferredToolSize = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ControlContainerTool26.ControlName = "PanelDatabase"
        ControlContainerTool26.InstanceProps.Width = 193
        RibbonGroup46.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ControlContainerTool26})
        RibbonTab20.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup44, RibbonGroup45, RibbonGroup46})
        RibbonTab20.MergeOrder = 3
        Me.ultraToolbarsManagerPoAccrual.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab20})
        Me.ultraToolbarsManagerPoAccrual.Ribbon.QuickAccessToolbar.Visible = False
        Appearance186.BackColor = System.Drawing.Color.FromArgb(CType(CType(67, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(152, Byte), Integer))
        Me.ultraToolbarsManagerPoAccrual.Ribbon.TabAreaAppearance = Appearance186
        Appearance187.BackColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(84, Byte), Integer), CType(CType(94, Byte), Integer))
        Appearance187.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Appearance187.BorderAlpha = Infragistics.Win.Alpha.Transparent
        Appearance187.ForeColor = System.Drawing.Color.White
        Me.ultraToolbarsManagerPoAccrual.Ribbon.TabSettings.Appearance = Appearance187
        Appearance188.BackColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(84, Byte), Integer), CType(CType(94, Byte), Integer))
        Appearance188.BorderAlpha = Infragistics.Win.Alpha.Transparent
        Me.ultraToolbarsManagerPoAccrual.Ribbon.TabSettings.SelectedTabItemAppearance = Appearance188
        Appearance189.BackColor = System.Drawing.Color.FromArgb(CType(CType(67, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(152, Byte), Integer))
        Me.ultraToolbarsManagerPoAccrual.Ribbon.TabSettings.TabItemAppearance = Appearance189
        Me.ultraToolbarsManagerPoAccrual.Ribbon.Visible = True
        Me.ultraToolbarsManagerPoAccrual.RuntimeCustomizationOptions = Infragistics.Win.UltraWinToolbars.RuntimeCustomizationOptions.None
        Me.ultraToolbarsManagerPoAccrual.SettingsKey = "404"
        Me.ultraToolbarsManagerPoAccrual.ShowFontNamesInFont = False
        Me.ultraToolbarsManagerPoAccrual.ShowFullMenusDelay = 0
        Me.ultraToolbarsManagerPoAccrual.ShowToolTips = False
        Me.ultraToolbarsManagerPoAccrual.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.Office2013
        ControlContainerTool27.ControlName = "PanelDatabase"
        ControlContainerTool27.SharedPropsInternal.Width = 193
        Appearance190.Image = My.Resources.Resources.circle4
        ButtonTool199.SharedPropsInternal.AppearancesSmall.Appearance = Appearance190
        ButtonTool199.SharedPropsInternal.Caption = "Run All Audits"
        ButtonTool200.SharedPropsInternal.Caption = "Print"
        Appearance191.Image = My.Resources.Resources.eb_Export
        ButtonTool201.SharedPropsInternal.AppearancesLarge.Appearance = Appearance191
        Appearance192.Image = My.Resources.Resources.eb_Export
        ButtonTool201.SharedPropsInternal.AppearancesSmall.Appearance = Appearance192
        ButtonTool201.SharedPropsInternal.Caption = "Export Details"
        Appearance193.Image = My.Resources.Resources.eb_Filter_Remove
        ButtonTool202.SharedPropsInternal.AppearancesLarge.Appearance = Appearance193
        Appearance194.Image = My.Resources.Resources.eb_Filter_Remove
        ButtonTool202.SharedPropsInternal.AppearancesSmall.Appearance = Appearance194
        ButtonTool202.SharedPropsInternal.Caption = "Remove Filters"
        ControlContainerTool28.ControlName = "PanelNowDoing"
        ControlContainerTool29.CanSetWidth = True
        ControlContainerTool29.ControlName = "PanelDates"
        Appearance195.Image = My.Resources.Resources.circle3
        ControlContainerTool29.SharedPropsInternal.AppearancesSmall.Appearance = Appearance195
        ControlContainerTool29.SharedPropsInternal.Width = 236
        ControlContainerTool30.CanSetWidth = True
        Appearance196.Image = My.Resources.Resources.circle1
        ButtonTool203.SharedPropsInternal.AppearancesSmall.Appearance = Appearance196
        ButtonTool203.SharedPropsInternal.Caption = "Review Procedure"
        ControlContainerTool31.ControlName = "PanelSummary"
        ControlContainerTool31.SharedPropsInternal.Width = 217
        Appearance197.Image = My.Resources.Resources.circle2
        ButtonTool204.SharedPropsInternal.AppearancesSmall.Appearance = Appearance197
        ButtonTool204.SharedPropsInternal.Caption = "Import PO Accrual"
        Me.ultraToolbarsManagerPoAccrual.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ControlContainerTool27, ButtonTool199, ButtonTool200, ButtonTool201, ButtonTool202, ControlContainerTool28, ControlContainerTool29, ControlContainerTool30, ButtonTool203, ControlContainerTool31, ButtonTool204})
        Me.ultraToolbarsManagerPoAccrual.UseAppStyling = False
        Me.ultraToolbarsManagerPoAccrual.UseLargeImagesOnMenu = True
        Me.ultraToolbarsManagerPoAccrual.UseOsThemes = Infragistics.Win.DefaultableBoolean.[True]
        '
        '_FPOAccrual2_Toolbars_Dock_Area_Right
        '
        Me._FPOAccrual2_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._FPOAccrual2_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._FPOAccrual2_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._FPOAccrual2_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FPOAccrual2_Toolbars_Dock_Area_Right.InitialResizeAreaExtent = 1
        Me._FPOAccrual2_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(1299, 147)
        Me._FPOAccrual2_Toolbars_Dock_Area_Right.Name = "_FPOAccrual2_Toolbars_Dock_Area_Right"
        Me._FPOAccrual2_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(1, 601)
        Me._FPOAccrual2_Toolbars_Dock_Area_Right.ToolbarsManager = Me.ultraToolbarsManagerPoAccrual
        Me._FPOAccrual2_Toolbars_Dock_Area_Right.UseAppStyling = False
        '
        '_FPOAccrual2_Toolbars_Dock_Area_Top
        '
        Me._FPOAccrual2_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._FPOAccrual2_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._FPOAccrual2_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._FPOAccrual2_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FPOAccrual2_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._FPOAccrual2_Toolbars_Dock_Area_Top.Name = "_FPOAccrual2_Toolbars_Dock_Area_Top"
        Me._FPOAccrual2_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(1300, 147)
        Me._FPOAccrual2_Toolbars_Dock_Area_Top.ToolbarsManager = Me.ultraToolbarsManagerPoAccrual
        Me._FPOAccrual2_Toolbars_Dock_Area_Top.UseAppStyling = False
        '
        '_FPOAccrual2_Toolbars_Dock_Area_Bottom
        '
        Me._FPOAccrual2_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._FPOAccrual2_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._FPOAccrual2_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._FPOAccrual2_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FPOAccrual2_Toolbars_Dock_Area_Bottom.InitialResizeAreaExtent = 1
        Me._FPOAccrual2_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 748)
        Me._FPOAccrual2_Toolbars_Dock_Area_Bottom.Name = "_FPOAccrual2_Toolbars_Dock_Area_Bottom"
        Me._FPOAccrual2_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(1300, 1)
        Me._FPOAccrual2_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.ultraToolbarsManagerPoAccrual
        Me._FPOAccrual2_Toolbars_Dock_Area_Bottom.UseAppStyling = False
        '
        'Worker
        '
        Me.Worker.WorkerReportsProgress = True
        '
        'FPOAccrual2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1300, 749)
        Me.Controls.Add(Me.FPOAccrual2_Fill_Panel)
        Me.Controls.Add(Me._FPOAccrual2_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._FPOAccrual2_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._FPOAccrual2_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._FPOAccrual2_Toolbars_Dock_Area_Top)
        Me.Name = "FPOAccrual2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "PO Accrual"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl1.PerformLayout()
        Me.PanelStepsGridsAndPackageComments.ClientArea.ResumeLayout(False)
        Me.PanelStepsGridsAndPackageComments.ResumeLayout(False)
        CType(Me.DGV_RULES_DEFINITIONS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.POAccrualProcessorBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelRulesDefinitionsTopLabels.ClientArea.ResumeLayout(False)
        Me.PanelRulesDefinitionsTopLabels.ClientArea.PerformLayout()
        Me.PanelRulesDefinitionsTopLabels.ResumeLayout(False)
        CType(Me.ChkAllowRunningDoNotDeploy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TbHelpReminder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TbPackageId, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        CType(Me.DGV_RESULTS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelExcutionRulesAndExplanation.ClientArea.ResumeLayout(False)
        Me.PanelExcutionRulesAndExplanation.ResumeLayout(False)
        CType(Me.DGV_RULES_EXECUTION, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelResultsTopWithLabels.ClientArea.ResumeLayout(False)
        Me.PanelResultsTopWithLabels.ClientArea.PerformLayout()
        Me.PanelResultsTopWithLabels.ResumeLayout(False)
        Me.UltraTabPageControl4.ResumeLayout(False)
        CType(Me.UltraSpreadsheetPoAccrualImport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelExcelTop.ClientArea.ResumeLayout(False)
        Me.PanelExcelTop.ResumeLayout(False)
        CType(Me.OP_ExcelTable, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV_RESULTS_SUMMARY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PO_ACCRUAL_FROM_VISUALBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsPoAccrual, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl5.ResumeLayout(False)
        Me.PanelSummaryTop.ResumeLayout(False)
        Me.UltraTabPageControl3.ResumeLayout(False)
        Me.UltraTabPageControl3.PerformLayout()
        CType(Me.TbUnaccounted, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelSummary.ClientArea.ResumeLayout(False)
        Me.PanelSummary.ClientArea.PerformLayout()
        Me.PanelSummary.ResumeLayout(False)
        CType(Me.TbDifference, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TbSubLedgerTotalAmnt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TbPoAccrualAccBalanceEndingPeriod, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TbTotSteps, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelDatabase.ClientArea.ResumeLayout(False)
        Me.PanelDatabase.ClientArea.PerformLayout()
        Me.PanelDatabase.ResumeLayout(False)
        CType(Me.CMBO_SITE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMBO_DATABASES, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelDates.ClientArea.ResumeLayout(False)
        Me.PanelDates.ClientArea.PerformLayout()
        Me.PanelDates.ResumeLayout(False)
        CType(Me.CMBO_END_DATE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMBO_START_DATE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MainTabControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainTabControl.ResumeLayout(False)
        Me.FPOAccrual2_Fill_Panel.ClientArea.ResumeLayout(False)
        Me.FPOAccrual2_Fill_Panel.ResumeLayout(False)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ultraToolbarsManagerPoAccrual, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
