<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FCashAnalysis
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("CASH_DISB", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SITE_ID")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PAYMENT_METHOD")
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance1 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "C", False, GetType(String)), New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "F", False, GetType(String))}, New Infragistics.Win.Appearance() {Appearance1, Appearance2})
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CHECK_DATE")
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CONTROL_NO")
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CHECK_NO")
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CHECK_NO_REF")
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FCashAnalysis))
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("STATUS")
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PAYMENT_FILENAME")
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BANK_ACCOUNT_ID")
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VENDOR_ID")
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChequeAmount")
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChequeCurrency")
        Dim UltraGridColumn13 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VOID_DATE")
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn14 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VOUCHER_ID")
        Dim UltraGridColumn15 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VOUCHER_LN")
        Dim UltraGridColumn16 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PURC_ORDER_ID")
        Dim UltraGridColumn17 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PURC_ORDER_LINE_NO")
        Dim UltraGridColumn18 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VoucherAmount")
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn19 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VoucherFixedCharge")
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance2 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.ComplementCondition(New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "0", False, GetType(String)))}, New Infragistics.Win.Appearance() {Appearance12})
        Dim UltraGridColumn20 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VoucherTotalAmount")
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn21 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VoucherCurrency")
        Dim UltraGridColumn22 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VoucherGLAccountId")
        Dim UltraGridColumn23 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VoucherGLAccountDesc")
        Dim UltraGridColumn24 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VoucherRef")
        Dim UltraGridColumn25 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PART_ID")
        Dim UltraGridColumn26 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SERVICE_ID")
        Dim UltraGridColumn27 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("GL_EXPENSE_ACCT_ID")
        Dim UltraGridColumn28 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VendorName")
        Dim UltraGridColumn29 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Cleared")
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance3 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "Y", False, GetType(String)), New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "N", False, GetType(String))}, New Infragistics.Win.Appearance() {Appearance15, Appearance16})
        Dim UltraGridColumn30 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CLEARED_DATE")
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn31 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("POSTING_DATE")
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn32 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VENDOR_PAYMENT_METHOD")
        Dim UltraGridColumn33 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VENDOR_PAYMENT_FILTER")
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand2 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("CASH_RECEIPTS", -1)
        Dim UltraGridColumn34 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SITE_ID")
        Dim UltraGridColumn35 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BANK_ACCOUNT_ID")
        Dim UltraGridColumn36 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("POSTING_DATE")
        Dim UltraGridColumn37 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DEPOSIT_ID")
        Dim UltraGridColumn38 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Cleared")
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance4 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "Y", False, GetType(String)), New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "N", False, GetType(String))}, New Infragistics.Win.Appearance() {Appearance26, Appearance27})
        Dim UltraGridColumn39 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CLEARED_DATE")
        Dim UltraGridColumn40 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CUSTOMER_ID")
        Dim UltraGridColumn41 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CustomerName")
        Dim UltraGridColumn42 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CHECK_DATE")
        Dim UltraGridColumn43 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CHECK_ID")
        Dim UltraGridColumn44 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CHECK_AMOUNT")
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn45 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CHECK_CURRENCY_ID")
        Dim UltraGridColumn46 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CUSTOMER_USER_1")
        Dim SummarySettings1 As Infragistics.Win.UltraWinGrid.SummarySettings = New Infragistics.Win.UltraWinGrid.SummarySettings("SumCheckAmount", Infragistics.Win.UltraWinGrid.SummaryType.Sum, Nothing, "CHECK_AMOUNT", 10, True, "CASH_RECEIPTS", 0, Infragistics.Win.UltraWinGrid.SummaryPosition.UseSummaryPositionColumn, "CHECK_AMOUNT", 10, True)
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim DateButton1 As Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton = New Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton()
        Dim DateButton2 As Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton = New Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Reset Grid Layout (display default/common columns)", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("TabAudits")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("CASH1")
        Dim ControlContainerTool1 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("CtrolContDates")
        Dim ControlContainerTool2 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("CtrolContFilters")
        Dim RibbonGroup2 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("CASH2")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Refresh")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Export to Excel")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Remove Filters")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Print")
        Dim RibbonGroup3 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("CASH3")
        Dim ControlContainerTool3 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("ContCtrolDatabase")
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ControlContainerTool4 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("ContCtrolDatabase")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Refresh")
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Print")
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Export to Excel")
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Remove Filters")
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ControlContainerTool5 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("CtrolContNowDoing")
        Dim ControlContainerTool6 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("CtrolContDates")
        Dim ControlContainerTool7 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("CtrolContFilters")
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.DGV_CASH_DISBURSEMENTS = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.DGV_CASH_RECEIPTS = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.CMBO_BANK_ACC = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.TB_CHEQUE_NO = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.CAL_END = New Infragistics.Win.UltraWinSchedule.UltraCalendarCombo()
        Me.CAL_START = New Infragistics.Win.UltraWinSchedule.UltraCalendarCombo()
        Me.CMBO_DATABASES = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.SaveFileCashAnalysis = New System.Windows.Forms.SaveFileDialog()
        Me.UltraGridExcelExporter1 = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.InboxControlStyler1 = New Infragistics.Win.AppStyling.Runtime.InboxControlStyler(Me.components)
        Me.LblTitle = New System.Windows.Forms.Label()
        Me.UltraPanel1 = New Infragistics.Win.Misc.UltraPanel()
        Me.BtnResetGridLayout = New Infragistics.Win.Misc.UltraButton()
        Me.UltraGridFilterUIProvider1 = New Infragistics.Win.SupportDialogs.FilterUIProvider.UltraGridFilterUIProvider(Me.components)
        Me.PanelFilters = New Infragistics.Win.Misc.UltraPanel()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.CHK_INCLUDE_UNCLEARED_CHEQUES = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.PanelDates = New Infragistics.Win.Misc.UltraPanel()
        Me.LBL_DATE_END = New Infragistics.Win.Misc.UltraLabel()
        Me.LBL_DATE_START = New Infragistics.Win.Misc.UltraLabel()
        Me.PanelDatabase = New Infragistics.Win.Misc.UltraPanel()
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.UltraTabControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.AppStylistRuntime1 = New Infragistics.Win.AppStyling.Runtime.AppStylistRuntime(Me.components)
        Me.ultraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me.CASH_DISBBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DsCashAnalysis = New ZenneTec.DsCashAnalysis()
        Me.CASH_RECEIPTSBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.BANK_ACCOUNTBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.TableAdapterManager = New ZenneTec.DsCashAnalysisTableAdapters.TableAdapterManager()
        Me.BANK_ACCOUNTTableAdapter = New ZenneTec.DsCashAnalysisTableAdapters.BANK_ACCOUNTTableAdapter()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.DGV_CASH_DISBURSEMENTS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.DGV_CASH_RECEIPTS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMBO_BANK_ACC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_CHEQUE_NO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CAL_END, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CAL_START, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMBO_DATABASES, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraPanel1.ClientArea.SuspendLayout()
        Me.UltraPanel1.SuspendLayout()
        Me.PanelFilters.ClientArea.SuspendLayout()
        Me.PanelFilters.SuspendLayout()
        CType(Me.CHK_INCLUDE_UNCLEARED_CHEQUES, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelDates.ClientArea.SuspendLayout()
        Me.PanelDates.SuspendLayout()
        Me.PanelDatabase.ClientArea.SuspendLayout()
        Me.PanelDatabase.SuspendLayout()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabControl1.SuspendLayout()
        CType(Me.ultraToolbarsManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CASH_DISBBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsCashAnalysis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CASH_RECEIPTSBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BANK_ACCOUNTBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.DGV_CASH_DISBURSEMENTS)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(1198, 456)
        '
        'DGV_CASH_DISBURSEMENTS
        '
        Me.DGV_CASH_DISBURSEMENTS.DataSource = Me.CASH_DISBBindingSource
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.MergedCellEvaluationType = Infragistics.Win.UltraWinGrid.MergedCellEvaluationType.MergeSameText
        UltraGridColumn1.MergedCellStyle = Infragistics.Win.UltraWinGrid.MergedCellStyle.Always
        Appearance24.TextHAlignAsString = "Center"
        UltraGridColumn2.CellAppearance = Appearance24
        UltraGridColumn2.Header.Caption = "Payment Method"
        UltraGridColumn2.Header.VisiblePosition = 1
        UltraGridColumn2.MergedCellEvaluationType = Infragistics.Win.UltraWinGrid.MergedCellEvaluationType.MergeSameText
        UltraGridColumn2.MergedCellStyle = Infragistics.Win.UltraWinGrid.MergedCellStyle.Always
        Appearance1.BackColor = System.Drawing.Color.FromArgb(CType(CType(164, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(41, Byte), Integer))
        Appearance1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(238, Byte), Integer))
        Appearance2.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(115, Byte), Integer), CType(CType(193, Byte), Integer))
        Appearance2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(250, Byte), Integer))
        UltraGridColumn2.ValueBasedAppearance = ConditionValueAppearance1
        Appearance3.TextHAlignAsString = "Right"
        UltraGridColumn3.CellAppearance = Appearance3
        UltraGridColumn3.GroupByMode = Infragistics.Win.UltraWinGrid.GroupByMode.Value
        UltraGridColumn3.Header.Caption = "Check Date"
        UltraGridColumn3.Header.VisiblePosition = 5
        UltraGridColumn3.MergedCellEvaluationType = Infragistics.Win.UltraWinGrid.MergedCellEvaluationType.MergeSameText
        UltraGridColumn3.MergedCellStyle = Infragistics.Win.UltraWinGrid.MergedCellStyle.Always
        Appearance4.TextHAlignAsString = "Right"
        UltraGridColumn4.CellAppearance = Appearance4
        UltraGridColumn4.Header.Caption = "Control No"
        UltraGridColumn4.Header.VisiblePosition = 9
        UltraGridColumn4.MergedCellEvaluationType = Infragistics.Win.UltraWinGrid.MergedCellEvaluationType.MergeSameText
        UltraGridColumn4.MergedCellStyle = Infragistics.Win.UltraWinGrid.MergedCellStyle.Always
        UltraGridColumn4.Width = 90
        Appearance5.TextHAlignAsString = "Right"
        UltraGridColumn5.CellAppearance = Appearance5
        UltraGridColumn5.GroupByMode = Infragistics.Win.UltraWinGrid.GroupByMode.Value
        UltraGridColumn5.Header.Caption = "Check No"
        UltraGridColumn5.Header.VisiblePosition = 10
        UltraGridColumn5.Hidden = True
        UltraGridColumn5.MergedCellEvaluationType = Infragistics.Win.UltraWinGrid.MergedCellEvaluationType.MergeSameText
        UltraGridColumn5.MergedCellStyle = Infragistics.Win.UltraWinGrid.MergedCellStyle.Always
        UltraGridColumn5.Width = 90
        Appearance6.TextHAlignAsString = "Right"
        UltraGridColumn6.CellAppearance = Appearance6
        UltraGridColumn6.GroupByMode = Infragistics.Win.UltraWinGrid.GroupByMode.Value
        Appearance8.Image = CType(resources.GetObject("Appearance8.Image"), Object)
        Appearance8.ImageHAlign = Infragistics.Win.HAlign.Center
        UltraGridColumn6.Header.Appearance = Appearance8
        UltraGridColumn6.Header.Caption = "Check No Ref *"
        UltraGridColumn6.Header.ToolTipText = resources.GetString("resource.ToolTipText")
        UltraGridColumn6.Header.VisiblePosition = 11
        UltraGridColumn6.MergedCellEvaluationType = Infragistics.Win.UltraWinGrid.MergedCellEvaluationType.MergeSameText
        UltraGridColumn6.MergedCellStyle = Infragistics.Win.UltraWinGrid.MergedCellStyle.Always
        UltraGridColumn6.Width = 114
        Appearance7.TextHAlignAsString = "Center"
        UltraGridColumn7.CellAppearance = Appearance7
        UltraGridColumn7.Header.Caption = "Status"
        UltraGridColumn7.Header.VisiblePosition = 6
        UltraGridColumn7.Hidden = True
        UltraGridColumn7.MergedCellEvaluationType = Infragistics.Win.UltraWinGrid.MergedCellEvaluationType.MergeSameText
        UltraGridColumn7.MergedCellStyle = Infragistics.Win.UltraWinGrid.MergedCellStyle.Always
        UltraGridColumn8.Header.Caption = "ACH File"
        UltraGridColumn8.Header.VisiblePosition = 8
        UltraGridColumn8.Hidden = True
        UltraGridColumn8.MergedCellEvaluationType = Infragistics.Win.UltraWinGrid.MergedCellEvaluationType.MergeSameText
        UltraGridColumn8.MergedCellStyle = Infragistics.Win.UltraWinGrid.MergedCellStyle.Always
        UltraGridColumn9.GroupByMode = Infragistics.Win.UltraWinGrid.GroupByMode.Value
        UltraGridColumn9.Header.Caption = "Bank Acc"
        UltraGridColumn9.Header.VisiblePosition = 3
        UltraGridColumn9.Hidden = True
        UltraGridColumn9.MergedCellEvaluationType = Infragistics.Win.UltraWinGrid.MergedCellEvaluationType.MergeSameText
        UltraGridColumn9.MergedCellStyle = Infragistics.Win.UltraWinGrid.MergedCellStyle.Always
        UltraGridColumn10.GroupByMode = Infragistics.Win.UltraWinGrid.GroupByMode.Value
        UltraGridColumn10.Header.Caption = "Vendor Id"
        UltraGridColumn10.Header.VisiblePosition = 13
        UltraGridColumn10.MergedCellEvaluationType = Infragistics.Win.UltraWinGrid.MergedCellEvaluationType.MergeSameText
        UltraGridColumn10.MergedCellStyle = Infragistics.Win.UltraWinGrid.MergedCellStyle.Always
        Appearance9.TextHAlignAsString = "Right"
        UltraGridColumn11.CellAppearance = Appearance9
        UltraGridColumn11.Format = "C2"
        UltraGridColumn11.GroupByMode = Infragistics.Win.UltraWinGrid.GroupByMode.Value
        UltraGridColumn11.Header.Caption = "Cheque Amnt"
        UltraGridColumn11.Header.VisiblePosition = 12
        UltraGridColumn11.MergedCellEvaluationType = Infragistics.Win.UltraWinGrid.MergedCellEvaluationType.MergeSameText
        UltraGridColumn11.MergedCellStyle = Infragistics.Win.UltraWinGrid.MergedCellStyle.Always
        UltraGridColumn12.GroupByMode = Infragistics.Win.UltraWinGrid.GroupByMode.Value
        UltraGridColumn12.Header.Caption = "Cheque Curr"
        UltraGridColumn12.Header.VisiblePosition = 15
        UltraGridColumn12.Hidden = True
        UltraGridColumn12.MergedCellEvaluationType = Infragistics.Win.UltraWinGrid.MergedCellEvaluationType.MergeSameText
        UltraGridColumn12.MergedCellStyle = Infragistics.Win.UltraWinGrid.MergedCellStyle.Always
        Appearance10.TextHAlignAsString = "Right"
        UltraGridColumn13.CellAppearance = Appearance10
        UltraGridColumn13.GroupByMode = Infragistics.Win.UltraWinGrid.GroupByMode.Value
        UltraGridColumn13.Header.Caption = "Void Date"
        UltraGridColumn13.Header.VisiblePosition = 16
        UltraGridColumn13.Hidden = True
        UltraGridColumn13.MergedCellEvaluationType = Infragistics.Win.UltraWinGrid.MergedCellEvaluationType.MergeSameText
        UltraGridColumn13.MergedCellStyle = Infragistics.Win.UltraWinGrid.MergedCellStyle.Always
        UltraGridColumn14.Header.Caption = "Voucher Id"
        UltraGridColumn14.Header.VisiblePosition = 17
        UltraGridColumn15.Header.Caption = "Voucher Ln"
        UltraGridColumn15.Header.VisiblePosition = 18
        UltraGridColumn16.Header.Caption = "PO"
        UltraGridColumn16.Header.VisiblePosition = 19
        UltraGridColumn17.Header.Caption = "PO Ln"
        UltraGridColumn17.Header.VisiblePosition = 20
        Appearance11.TextHAlignAsString = "Right"
        UltraGridColumn18.CellAppearance = Appearance11
        UltraGridColumn18.Format = "C2"
        UltraGridColumn18.Header.Caption = "Voucher Amount"
        UltraGridColumn18.Header.VisiblePosition = 21
        UltraGridColumn19.Header.Caption = "Fixed Charge"
        UltraGridColumn19.Header.VisiblePosition = 22
        Appearance12.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(246, Byte), Integer))
        Appearance12.ForeColor = System.Drawing.Color.Black
        UltraGridColumn19.ValueBasedAppearance = ConditionValueAppearance2
        Appearance13.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        UltraGridColumn20.CellAppearance = Appearance13
        UltraGridColumn20.Header.Caption = "Total Amount"
        UltraGridColumn20.Header.VisiblePosition = 23
        UltraGridColumn21.Header.Caption = "Voucher Curr"
        UltraGridColumn21.Header.VisiblePosition = 24
        UltraGridColumn21.Hidden = True
        UltraGridColumn22.Header.Caption = "Voucher GL Acc"
        UltraGridColumn22.Header.VisiblePosition = 25
        UltraGridColumn23.Header.Caption = "Voucher GL Acc Desc"
        UltraGridColumn23.Header.VisiblePosition = 26
        UltraGridColumn24.Header.Caption = "Voucher Ref"
        UltraGridColumn24.Header.VisiblePosition = 27
        UltraGridColumn25.Header.Caption = "Part Id"
        UltraGridColumn25.Header.VisiblePosition = 28
        UltraGridColumn26.Header.Caption = "Service Id"
        UltraGridColumn26.Header.VisiblePosition = 29
        UltraGridColumn27.Header.Caption = "Expense GL Acc"
        UltraGridColumn27.Header.VisiblePosition = 30
        UltraGridColumn28.GroupByMode = Infragistics.Win.UltraWinGrid.GroupByMode.Value
        UltraGridColumn28.Header.Caption = "Vendor Name"
        UltraGridColumn28.Header.VisiblePosition = 14
        UltraGridColumn28.MergedCellEvaluationType = Infragistics.Win.UltraWinGrid.MergedCellEvaluationType.MergeSameText
        UltraGridColumn28.MergedCellStyle = Infragistics.Win.UltraWinGrid.MergedCellStyle.Always
        Appearance14.TextHAlignAsString = "Center"
        UltraGridColumn29.CellAppearance = Appearance14
        UltraGridColumn29.Header.VisiblePosition = 2
        UltraGridColumn29.MergedCellEvaluationType = Infragistics.Win.UltraWinGrid.MergedCellEvaluationType.MergeSameText
        UltraGridColumn29.MergedCellStyle = Infragistics.Win.UltraWinGrid.MergedCellStyle.Always
        Appearance15.BackColor = System.Drawing.Color.FromArgb(CType(CType(164, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(41, Byte), Integer))
        Appearance15.ForeColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(238, Byte), Integer))
        Appearance16.BackColor = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(172, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance16.ForeColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(254, Byte), Integer))
        UltraGridColumn29.ValueBasedAppearance = ConditionValueAppearance3
        UltraGridColumn29.Width = 62
        Appearance17.TextHAlignAsString = "Right"
        UltraGridColumn30.CellAppearance = Appearance17
        UltraGridColumn30.GroupByMode = Infragistics.Win.UltraWinGrid.GroupByMode.Value
        UltraGridColumn30.Header.Caption = "Cleared Date"
        UltraGridColumn30.Header.VisiblePosition = 4
        UltraGridColumn30.MergedCellEvaluationType = Infragistics.Win.UltraWinGrid.MergedCellEvaluationType.MergeSameText
        UltraGridColumn30.MergedCellStyle = Infragistics.Win.UltraWinGrid.MergedCellStyle.Always
        UltraGridColumn30.Width = 94
        Appearance18.TextHAlignAsString = "Right"
        UltraGridColumn31.CellAppearance = Appearance18
        UltraGridColumn31.Header.Caption = "Posting Date"
        UltraGridColumn31.Header.VisiblePosition = 7
        UltraGridColumn31.MergedCellEvaluationType = Infragistics.Win.UltraWinGrid.MergedCellEvaluationType.MergeSameText
        UltraGridColumn31.MergedCellStyle = Infragistics.Win.UltraWinGrid.MergedCellStyle.Always
        UltraGridColumn32.Header.Caption = "Vendor Payment Method"
        UltraGridColumn32.Header.VisiblePosition = 31
        UltraGridColumn32.Hidden = True
        UltraGridColumn33.Header.VisiblePosition = 32
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3, UltraGridColumn4, UltraGridColumn5, UltraGridColumn6, UltraGridColumn7, UltraGridColumn8, UltraGridColumn9, UltraGridColumn10, UltraGridColumn11, UltraGridColumn12, UltraGridColumn13, UltraGridColumn14, UltraGridColumn15, UltraGridColumn16, UltraGridColumn17, UltraGridColumn18, UltraGridColumn19, UltraGridColumn20, UltraGridColumn21, UltraGridColumn22, UltraGridColumn23, UltraGridColumn24, UltraGridColumn25, UltraGridColumn26, UltraGridColumn27, UltraGridColumn28, UltraGridColumn29, UltraGridColumn30, UltraGridColumn31, UltraGridColumn32, UltraGridColumn33})
        UltraGridBand1.Override.SummaryFooterCaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_CASH_DISBURSEMENTS.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.DGV_CASH_DISBURSEMENTS.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_CASH_DISBURSEMENTS.DisplayLayout.MaxColScrollRegions = 1
        Me.DGV_CASH_DISBURSEMENTS.DisplayLayout.MaxRowScrollRegions = 1
        Me.DGV_CASH_DISBURSEMENTS.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.DGV_CASH_DISBURSEMENTS.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_CASH_DISBURSEMENTS.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_CASH_DISBURSEMENTS.DisplayLayout.Override.AllowRowSummaries = Infragistics.Win.UltraWinGrid.AllowRowSummaries.ExtendFromRowsProximity
        Me.DGV_CASH_DISBURSEMENTS.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Appearance22.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DGV_CASH_DISBURSEMENTS.DisplayLayout.Override.CellAppearance = Appearance22
        Me.DGV_CASH_DISBURSEMENTS.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.DGV_CASH_DISBURSEMENTS.DisplayLayout.Override.CellPadding = 0
        Appearance21.TextHAlignAsString = "Center"
        Me.DGV_CASH_DISBURSEMENTS.DisplayLayout.Override.HeaderAppearance = Appearance21
        Me.DGV_CASH_DISBURSEMENTS.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DGV_CASH_DISBURSEMENTS.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsVista
        Appearance19.BackColor = System.Drawing.Color.Orange
        Me.DGV_CASH_DISBURSEMENTS.DisplayLayout.Override.HotTrackCellAppearance = Appearance19
        Appearance20.BackColor = System.Drawing.Color.Orange
        Me.DGV_CASH_DISBURSEMENTS.DisplayLayout.Override.HotTrackRowAppearance = Appearance20
        Me.DGV_CASH_DISBURSEMENTS.DisplayLayout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
        Me.DGV_CASH_DISBURSEMENTS.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_CASH_DISBURSEMENTS.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DGV_CASH_DISBURSEMENTS.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DGV_CASH_DISBURSEMENTS.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DGV_CASH_DISBURSEMENTS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_CASH_DISBURSEMENTS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_CASH_DISBURSEMENTS.Location = New System.Drawing.Point(0, 0)
        Me.DGV_CASH_DISBURSEMENTS.Name = "DGV_CASH_DISBURSEMENTS"
        Me.DGV_CASH_DISBURSEMENTS.Size = New System.Drawing.Size(1198, 456)
        Me.DGV_CASH_DISBURSEMENTS.TabIndex = 0
        Me.DGV_CASH_DISBURSEMENTS.Text = "Cash Analysis"
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.DGV_CASH_RECEIPTS)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(1198, 456)
        '
        'DGV_CASH_RECEIPTS
        '
        Me.DGV_CASH_RECEIPTS.DataSource = Me.CASH_RECEIPTSBindingSource
        UltraGridColumn34.Header.Caption = "SiteId"
        UltraGridColumn34.Header.VisiblePosition = 0
        UltraGridColumn34.MergedCellEvaluationType = Infragistics.Win.UltraWinGrid.MergedCellEvaluationType.MergeSameText
        UltraGridColumn34.MergedCellStyle = Infragistics.Win.UltraWinGrid.MergedCellStyle.Always
        UltraGridColumn35.Header.Caption = "Bank Account"
        UltraGridColumn35.Header.VisiblePosition = 1
        UltraGridColumn36.Header.Caption = "Posting Date"
        UltraGridColumn36.Header.VisiblePosition = 2
        UltraGridColumn37.Header.Caption = "Deposit Id"
        UltraGridColumn37.Header.VisiblePosition = 3
        UltraGridColumn37.MergedCellEvaluationType = Infragistics.Win.UltraWinGrid.MergedCellEvaluationType.MergeSameText
        UltraGridColumn37.MergedCellStyle = Infragistics.Win.UltraWinGrid.MergedCellStyle.Always
        Appearance25.TextHAlignAsString = "Center"
        UltraGridColumn38.CellAppearance = Appearance25
        UltraGridColumn38.Header.VisiblePosition = 4
        UltraGridColumn38.MergedCellEvaluationType = Infragistics.Win.UltraWinGrid.MergedCellEvaluationType.MergeSameText
        UltraGridColumn38.MergedCellStyle = Infragistics.Win.UltraWinGrid.MergedCellStyle.Always
        Appearance26.BackColor = System.Drawing.Color.FromArgb(CType(CType(164, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(41, Byte), Integer))
        Appearance26.ForeColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(238, Byte), Integer))
        Appearance27.BackColor = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(172, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance27.ForeColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(254, Byte), Integer))
        UltraGridColumn38.ValueBasedAppearance = ConditionValueAppearance4
        UltraGridColumn39.Header.Caption = "Cleared Date"
        UltraGridColumn39.Header.VisiblePosition = 5
        UltraGridColumn39.MergedCellEvaluationType = Infragistics.Win.UltraWinGrid.MergedCellEvaluationType.MergeSameText
        UltraGridColumn39.MergedCellStyle = Infragistics.Win.UltraWinGrid.MergedCellStyle.Always
        UltraGridColumn40.Header.Caption = "Customer Id"
        UltraGridColumn40.Header.VisiblePosition = 6
        UltraGridColumn40.MergedCellEvaluationType = Infragistics.Win.UltraWinGrid.MergedCellEvaluationType.MergeSameText
        UltraGridColumn40.MergedCellStyle = Infragistics.Win.UltraWinGrid.MergedCellStyle.Always
        UltraGridColumn41.Header.Caption = "Customer Name"
        UltraGridColumn41.Header.VisiblePosition = 7
        UltraGridColumn41.MergedCellEvaluationType = Infragistics.Win.UltraWinGrid.MergedCellEvaluationType.MergeSameText
        UltraGridColumn41.MergedCellStyle = Infragistics.Win.UltraWinGrid.MergedCellStyle.Always
        UltraGridColumn42.Header.Caption = "Check Date"
        UltraGridColumn42.Header.VisiblePosition = 8
        UltraGridColumn42.MergedCellEvaluationType = Infragistics.Win.UltraWinGrid.MergedCellEvaluationType.MergeSameText
        UltraGridColumn42.MergedCellStyle = Infragistics.Win.UltraWinGrid.MergedCellStyle.Always
        UltraGridColumn43.GroupByMode = Infragistics.Win.UltraWinGrid.GroupByMode.Value
        UltraGridColumn43.Header.Caption = "Check Id"
        UltraGridColumn43.Header.VisiblePosition = 9
        UltraGridColumn43.MergedCellEvaluationType = Infragistics.Win.UltraWinGrid.MergedCellEvaluationType.MergeSameText
        UltraGridColumn43.MergedCellStyle = Infragistics.Win.UltraWinGrid.MergedCellStyle.Always
        Appearance28.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Appearance28.TextHAlignAsString = "Right"
        UltraGridColumn44.CellAppearance = Appearance28
        UltraGridColumn44.Format = "C2"
        UltraGridColumn44.Header.Caption = "Check Amount"
        UltraGridColumn44.Header.VisiblePosition = 10
        UltraGridColumn45.Header.Caption = "Check Currency"
        UltraGridColumn45.Header.VisiblePosition = 11
        UltraGridColumn45.Hidden = True
        UltraGridColumn46.Header.Caption = "Customer User 1"
        UltraGridColumn46.Header.VisiblePosition = 12
        UltraGridColumn46.Hidden = True
        UltraGridBand2.Columns.AddRange(New Object() {UltraGridColumn34, UltraGridColumn35, UltraGridColumn36, UltraGridColumn37, UltraGridColumn38, UltraGridColumn39, UltraGridColumn40, UltraGridColumn41, UltraGridColumn42, UltraGridColumn43, UltraGridColumn44, UltraGridColumn45, UltraGridColumn46})
        Appearance29.FontData.BoldAsString = "True"
        Appearance29.TextHAlignAsString = "Right"
        SummarySettings1.Appearance = Appearance29
        SummarySettings1.DisplayFormat = "${0:#,##0.00}"
        SummarySettings1.ShowCalculatingText = Infragistics.Win.DefaultableBoolean.[False]
        UltraGridBand2.Summaries.AddRange(New Infragistics.Win.UltraWinGrid.SummarySettings() {SummarySettings1})
        UltraGridBand2.SummaryFooterCaption = ""
        Me.DGV_CASH_RECEIPTS.DisplayLayout.BandsSerializer.Add(UltraGridBand2)
        Me.DGV_CASH_RECEIPTS.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_CASH_RECEIPTS.DisplayLayout.MaxColScrollRegions = 1
        Me.DGV_CASH_RECEIPTS.DisplayLayout.MaxRowScrollRegions = 1
        Me.DGV_CASH_RECEIPTS.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.DGV_CASH_RECEIPTS.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_CASH_RECEIPTS.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_CASH_RECEIPTS.DisplayLayout.Override.AllowRowSummaries = Infragistics.Win.UltraWinGrid.AllowRowSummaries.ExtendFromRowsProximity
        Me.DGV_CASH_RECEIPTS.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Appearance23.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DGV_CASH_RECEIPTS.DisplayLayout.Override.CellAppearance = Appearance23
        Me.DGV_CASH_RECEIPTS.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.DGV_CASH_RECEIPTS.DisplayLayout.Override.CellPadding = 0
        Appearance48.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Me.DGV_CASH_RECEIPTS.DisplayLayout.Override.GroupByRowAppearance = Appearance48
        Appearance30.TextHAlignAsString = "Center"
        Me.DGV_CASH_RECEIPTS.DisplayLayout.Override.HeaderAppearance = Appearance30
        Me.DGV_CASH_RECEIPTS.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DGV_CASH_RECEIPTS.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsVista
        Appearance31.BackColor = System.Drawing.Color.Orange
        Me.DGV_CASH_RECEIPTS.DisplayLayout.Override.HotTrackCellAppearance = Appearance31
        Appearance32.BackColor = System.Drawing.Color.Orange
        Me.DGV_CASH_RECEIPTS.DisplayLayout.Override.HotTrackRowAppearance = Appearance32
        Me.DGV_CASH_RECEIPTS.DisplayLayout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
        Me.DGV_CASH_RECEIPTS.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_CASH_RECEIPTS.DisplayLayout.Override.SummaryFooterCaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_CASH_RECEIPTS.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DGV_CASH_RECEIPTS.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DGV_CASH_RECEIPTS.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DGV_CASH_RECEIPTS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_CASH_RECEIPTS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_CASH_RECEIPTS.Location = New System.Drawing.Point(0, 0)
        Me.DGV_CASH_RECEIPTS.Name = "DGV_CASH_RECEIPTS"
        Me.DGV_CASH_RECEIPTS.Size = New System.Drawing.Size(1198, 456)
        Me.DGV_CASH_RECEIPTS.TabIndex = 1
        Me.DGV_CASH_RECEIPTS.Text = "Cash Analysis"
        '
        'CMBO_BANK_ACC
        '
        Me.CMBO_BANK_ACC.DataSource = Me.BANK_ACCOUNTBindingSource
        Me.CMBO_BANK_ACC.DisplayMember = "DESCRIPTION"
        Me.CMBO_BANK_ACC.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.CMBO_BANK_ACC.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMBO_BANK_ACC.Location = New System.Drawing.Point(80, 24)
        Me.CMBO_BANK_ACC.Name = "CMBO_BANK_ACC"
        Me.CMBO_BANK_ACC.Size = New System.Drawing.Size(159, 19)
        Me.CMBO_BANK_ACC.TabIndex = 105
        Me.CMBO_BANK_ACC.ValueMember = "ID"
        '
        'TB_CHEQUE_NO
        '
        Me.TB_CHEQUE_NO.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_CHEQUE_NO.Location = New System.Drawing.Point(80, 47)
        Me.TB_CHEQUE_NO.Name = "TB_CHEQUE_NO"
        Me.TB_CHEQUE_NO.Size = New System.Drawing.Size(159, 19)
        Me.TB_CHEQUE_NO.TabIndex = 98
        '
        'CAL_END
        '
        Me.CAL_END.DateButtons.Add(DateButton1)
        Me.CAL_END.Location = New System.Drawing.Point(124, 39)
        Me.CAL_END.Name = "CAL_END"
        Me.CAL_END.NonAutoSizeHeight = 21
        Me.CAL_END.Size = New System.Drawing.Size(100, 21)
        Me.CAL_END.TabIndex = 97
        Me.CAL_END.Value = New Date(2014, 9, 11, 0, 0, 0, 0)
        '
        'CAL_START
        '
        Me.CAL_START.DateButtons.Add(DateButton2)
        Me.CAL_START.Location = New System.Drawing.Point(124, 12)
        Me.CAL_START.Name = "CAL_START"
        Me.CAL_START.NonAutoSizeHeight = 21
        Me.CAL_START.Size = New System.Drawing.Size(100, 21)
        Me.CAL_START.TabIndex = 96
        Me.CAL_START.Value = New Date(2014, 9, 11, 0, 0, 0, 0)
        '
        'CMBO_DATABASES
        '
        Me.CMBO_DATABASES.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CMBO_DATABASES.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.CMBO_DATABASES.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMBO_DATABASES.Location = New System.Drawing.Point(11, 24)
        Me.CMBO_DATABASES.Name = "CMBO_DATABASES"
        Me.CMBO_DATABASES.Size = New System.Drawing.Size(113, 28)
        Me.CMBO_DATABASES.TabIndex = 94
        '
        'UltraGridExcelExporter1
        '
        '
        'InboxControlStyler1
        '
        '
        'LblTitle
        '
        Me.LblTitle.AutoSize = True
        Me.LblTitle.BackColor = System.Drawing.Color.Transparent
        Me.LblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTitle.Location = New System.Drawing.Point(497, 5)
        Me.LblTitle.Name = "LblTitle"
        Me.LblTitle.Size = New System.Drawing.Size(121, 20)
        Me.InboxControlStyler1.SetStyleSettings(Me.LblTitle, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LblTitle.TabIndex = 105
        Me.LblTitle.Text = "Cash Analysis"
        '
        'UltraPanel1
        '
        '
        'UltraPanel1.ClientArea
        '
        Me.UltraPanel1.ClientArea.Controls.Add(Me.BtnResetGridLayout)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.LblTitle)
        Me.UltraPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.UltraPanel1.Location = New System.Drawing.Point(1, 149)
        Me.UltraPanel1.Name = "UltraPanel1"
        Me.UltraPanel1.Size = New System.Drawing.Size(1202, 30)
        Me.UltraPanel1.TabIndex = 4
        '
        'BtnResetGridLayout
        '
        Me.BtnResetGridLayout.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance36.Image = My.Resources.Resources.eb_Layouts
        Me.BtnResetGridLayout.Appearance = Appearance36
        Me.BtnResetGridLayout.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnResetGridLayout.Location = New System.Drawing.Point(1170, 3)
        Me.BtnResetGridLayout.Name = "BtnResetGridLayout"
        Me.BtnResetGridLayout.Size = New System.Drawing.Size(24, 24)
        Me.BtnResetGridLayout.TabIndex = 133
        ToolTipInfo5.ToolTipText = "Reset Grid Layout (display default/common columns)"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.BtnResetGridLayout, ToolTipInfo5)
        '
        'PanelFilters
        '
        Appearance33.BackColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(84, Byte), Integer), CType(CType(94, Byte), Integer))
        Appearance33.BorderAlpha = Infragistics.Win.Alpha.Opaque
        Me.PanelFilters.Appearance = Appearance33
        Me.PanelFilters.BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded2
        '
        'PanelFilters.ClientArea
        '
        Me.PanelFilters.ClientArea.Controls.Add(Me.UltraLabel2)
        Me.PanelFilters.ClientArea.Controls.Add(Me.UltraLabel3)
        Me.PanelFilters.ClientArea.Controls.Add(Me.CMBO_BANK_ACC)
        Me.PanelFilters.ClientArea.Controls.Add(Me.TB_CHEQUE_NO)
        Me.PanelFilters.ClientArea.Controls.Add(Me.CHK_INCLUDE_UNCLEARED_CHEQUES)
        Me.PanelFilters.ForeColor = System.Drawing.Color.White
        Me.PanelFilters.Location = New System.Drawing.Point(906, 372)
        Me.PanelFilters.Name = "PanelFilters"
        Me.PanelFilters.Size = New System.Drawing.Size(251, 73)
        Me.PanelFilters.TabIndex = 137
        Me.PanelFilters.UseAppStyling = False
        '
        'UltraLabel2
        '
        Appearance34.ForeColor = System.Drawing.Color.White
        Appearance34.TextHAlignAsString = "Right"
        Appearance34.TextVAlignAsString = "Middle"
        Me.UltraLabel2.Appearance = Appearance34
        Me.UltraLabel2.AutoSize = True
        Me.UltraLabel2.Location = New System.Drawing.Point(7, 50)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(64, 14)
        Me.UltraLabel2.TabIndex = 99
        Me.UltraLabel2.Text = "Cheque No:"
        Me.UltraLabel2.UseAppStyling = False
        '
        'UltraLabel3
        '
        Appearance35.ForeColor = System.Drawing.Color.White
        Appearance35.TextHAlignAsString = "Right"
        Appearance35.TextVAlignAsString = "Middle"
        Me.UltraLabel3.Appearance = Appearance35
        Me.UltraLabel3.AutoSize = True
        Me.UltraLabel3.Location = New System.Drawing.Point(39, 27)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(33, 14)
        Me.UltraLabel3.TabIndex = 98
        Me.UltraLabel3.Text = "Bank:"
        Me.UltraLabel3.UseAppStyling = False
        '
        'CHK_INCLUDE_UNCLEARED_CHEQUES
        '
        Appearance57.ForeColor = System.Drawing.Color.White
        Me.CHK_INCLUDE_UNCLEARED_CHEQUES.Appearance = Appearance57
        Me.CHK_INCLUDE_UNCLEARED_CHEQUES.AutoSize = True
        Me.CHK_INCLUDE_UNCLEARED_CHEQUES.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CHK_INCLUDE_UNCLEARED_CHEQUES.Checked = My.MySettings.Default.IncludeUnclearedCheques
        Me.CHK_INCLUDE_UNCLEARED_CHEQUES.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "IncludeUnclearedCheques", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CHK_INCLUDE_UNCLEARED_CHEQUES.Location = New System.Drawing.Point(73, 4)
        Me.CHK_INCLUDE_UNCLEARED_CHEQUES.Name = "CHK_INCLUDE_UNCLEARED_CHEQUES"
        Me.CHK_INCLUDE_UNCLEARED_CHEQUES.Size = New System.Drawing.Size(158, 17)
        Me.CHK_INCLUDE_UNCLEARED_CHEQUES.TabIndex = 103
        Me.CHK_INCLUDE_UNCLEARED_CHEQUES.Text = "Include Uncleared cheques"
        '
        'PanelDates
        '
        Appearance37.BackColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(84, Byte), Integer), CType(CType(94, Byte), Integer))
        Appearance37.BorderAlpha = Infragistics.Win.Alpha.Opaque
        Me.PanelDates.Appearance = Appearance37
        Me.PanelDates.BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded2
        '
        'PanelDates.ClientArea
        '
        Me.PanelDates.ClientArea.Controls.Add(Me.LBL_DATE_END)
        Me.PanelDates.ClientArea.Controls.Add(Me.LBL_DATE_START)
        Me.PanelDates.ClientArea.Controls.Add(Me.CAL_START)
        Me.PanelDates.ClientArea.Controls.Add(Me.CAL_END)
        Me.PanelDates.Location = New System.Drawing.Point(646, 372)
        Me.PanelDates.Name = "PanelDates"
        Me.PanelDates.Size = New System.Drawing.Size(237, 73)
        Me.PanelDates.TabIndex = 136
        Me.PanelDates.UseAppStyling = False
        '
        'LBL_DATE_END
        '
        Appearance38.ForeColor = System.Drawing.Color.White
        Appearance38.TextHAlignAsString = "Right"
        Appearance38.TextVAlignAsString = "Middle"
        Me.LBL_DATE_END.Appearance = Appearance38
        Me.LBL_DATE_END.AutoSize = True
        Me.LBL_DATE_END.Location = New System.Drawing.Point(13, 42)
        Me.LBL_DATE_END.Name = "LBL_DATE_END"
        Me.LBL_DATE_END.Size = New System.Drawing.Size(100, 14)
        Me.LBL_DATE_END.TabIndex = 99
        Me.LBL_DATE_END.Text = "Clearing Date End:"
        Me.LBL_DATE_END.UseAppStyling = False
        '
        'LBL_DATE_START
        '
        Appearance39.ForeColor = System.Drawing.Color.White
        Appearance39.TextHAlignAsString = "Right"
        Appearance39.TextVAlignAsString = "Middle"
        Me.LBL_DATE_START.Appearance = Appearance39
        Me.LBL_DATE_START.AutoSize = True
        Me.LBL_DATE_START.Location = New System.Drawing.Point(12, 17)
        Me.LBL_DATE_START.Name = "LBL_DATE_START"
        Me.LBL_DATE_START.Size = New System.Drawing.Size(103, 14)
        Me.LBL_DATE_START.TabIndex = 98
        Me.LBL_DATE_START.Text = "Clearing Date Start:"
        Me.LBL_DATE_START.UseAppStyling = False
        '
        'PanelDatabase
        '
        Appearance40.BackColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(84, Byte), Integer), CType(CType(94, Byte), Integer))
        Appearance40.BorderAlpha = Infragistics.Win.Alpha.Opaque
        Me.PanelDatabase.Appearance = Appearance40
        Me.PanelDatabase.BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded2
        '
        'PanelDatabase.ClientArea
        '
        Me.PanelDatabase.ClientArea.Controls.Add(Me.CMBO_DATABASES)
        Me.PanelDatabase.Location = New System.Drawing.Point(506, 372)
        Me.PanelDatabase.Name = "PanelDatabase"
        Me.PanelDatabase.Size = New System.Drawing.Size(134, 73)
        Me.PanelDatabase.TabIndex = 135
        Me.PanelDatabase.UseAppStyling = False
        '
        '_frmOutlookCRM1_Toolbars_Dock_Area_Right
        '
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.InitialResizeAreaExtent = 1
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(1203, 149)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.Name = "_frmOutlookCRM1_Toolbars_Dock_Area_Right"
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(1, 512)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.ToolbarsManager = Me.ultraToolbarsManager1
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.UseAppStyling = False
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
        '_frmOutlookCRM1_Toolbars_Dock_Area_Bottom
        '
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom.InitialResizeAreaExtent = 1
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 661)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom.Name = "_frmOutlookCRM1_Toolbars_Dock_Area_Bottom"
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(1204, 1)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.ultraToolbarsManager1
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom.UseAppStyling = False
        '
        '_frmOutlookCRM1_Toolbars_Dock_Area_Top
        '
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Top.Name = "_frmOutlookCRM1_Toolbars_Dock_Area_Top"
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(1204, 149)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Top.ToolbarsManager = Me.ultraToolbarsManager1
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Top.UseAppStyling = False
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.AutoPopDelay = 10000
        Me.UltraToolTipManager1.ContainingControl = Me
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.WindowsVista
        Me.UltraToolTipManager1.ToolTipTextStyle = Infragistics.Win.ToolTipTextStyle.Themed
        '
        'UltraTabControl1
        '
        Me.UltraTabControl1.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl1)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl2)
        Me.UltraTabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraTabControl1.Location = New System.Drawing.Point(1, 179)
        Me.UltraTabControl1.Name = "UltraTabControl1"
        Me.UltraTabControl1.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.UltraTabControl1.Size = New System.Drawing.Size(1202, 482)
        Me.UltraTabControl1.TabIndex = 142
        Appearance41.Image = My.Resources.Resources.dollarred
        UltraTab1.Appearance = Appearance41
        UltraTab1.FixedWidth = 200
        UltraTab1.Key = "Cash Disbursements"
        UltraTab1.TabPage = Me.UltraTabPageControl1
        UltraTab1.Text = "Cash Disbursements"
        Appearance42.Image = My.Resources.Resources.CashReceipts
        UltraTab2.Appearance = Appearance42
        UltraTab2.FixedWidth = 200
        UltraTab2.Key = "Cash Receipts"
        UltraTab2.TabPage = Me.UltraTabPageControl2
        UltraTab2.Text = "Cash Receipts"
        Me.UltraTabControl1.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(1198, 456)
        '
        'ultraToolbarsManager1
        '
        Me.ultraToolbarsManager1.AlwaysShowMenusExpanded = Infragistics.Win.DefaultableBoolean.[True]
        Me.ultraToolbarsManager1.DesignerFlags = 1
        Me.ultraToolbarsManager1.DockWithinContainer = Me
        Me.ultraToolbarsManager1.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        Me.ultraToolbarsManager1.LockToolbars = True
        Me.ultraToolbarsManager1.MenuAnimationStyle = Infragistics.Win.UltraWinToolbars.MenuAnimationStyle.Random
        Me.ultraToolbarsManager1.Office2007UICompatibility = False
        Me.ultraToolbarsManager1.Ribbon.AllowAutoHide = Infragistics.Win.DefaultableBoolean.[False]
        Me.ultraToolbarsManager1.Ribbon.Caption = "Cash Analysis"
        Appearance43.BackColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer))
        Appearance43.FontData.SizeInPoints = 9.0!
        Me.ultraToolbarsManager1.Ribbon.CaptionAreaAppearance = Appearance43
        Appearance44.BackColor = System.Drawing.Color.FromArgb(CType(CType(67, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(152, Byte), Integer))
        Me.ultraToolbarsManager1.Ribbon.FileMenuButtonAppearance = Appearance44
        Appearance45.FontData.SizeInPoints = 7.5!
        Appearance45.ForeColor = System.Drawing.Color.White
        Me.ultraToolbarsManager1.Ribbon.GroupSettings.CaptionAppearance = Appearance45
        Appearance46.BackColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(126, Byte), Integer), CType(CType(123, Byte), Integer))
        Appearance46.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance46.BorderAlpha = Infragistics.Win.Alpha.UseAlphaLevel
        Appearance46.BorderColor = System.Drawing.Color.FromArgb(CType(CType(67, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(152, Byte), Integer))
        Appearance46.ForeColor = System.Drawing.Color.White
        Me.ultraToolbarsManager1.Ribbon.GroupSettings.HotTrackAppearance = Appearance46
        Appearance47.ForeColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(187, Byte), Integer), CType(CType(191, Byte), Integer))
        Me.ultraToolbarsManager1.Ribbon.GroupSettings.ToolAppearance = Appearance47
        RibbonTab1.Caption = "Financial Audits"
        RibbonGroup1.Caption = "Filters"
        RibbonGroup1.MergeOrder = 20
        ControlContainerTool1.ControlName = "PanelDates"
        ControlContainerTool2.ControlName = "PanelFilters"
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ControlContainerTool1, ControlContainerTool2})
        RibbonGroup2.Caption = "Main Actions"
        RibbonGroup2.MergeOrder = 21
        RibbonGroup2.PreferredToolSize = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool4.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool3, ButtonTool4, ButtonTool5, ButtonTool6})
        RibbonGroup3.Caption = "Database"
        RibbonGroup3.MergeOrder = 94
        ControlContainerTool3.ControlName = "PanelDatabase"
        ControlContainerTool3.InstanceProps.Width = 134
        RibbonGroup3.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ControlContainerTool3})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1, RibbonGroup2, RibbonGroup3})
        RibbonTab1.MergeOrder = 3
        Me.ultraToolbarsManager1.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        Me.ultraToolbarsManager1.Ribbon.QuickAccessToolbar.Visible = False
        Appearance49.BackColor = System.Drawing.Color.FromArgb(CType(CType(67, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(152, Byte), Integer))
        Me.ultraToolbarsManager1.Ribbon.TabAreaAppearance = Appearance49
        Appearance50.BackColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(84, Byte), Integer), CType(CType(94, Byte), Integer))
        Appearance50.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance50.BorderAlpha = Infragistics.Win.Alpha.Opaque
        Appearance50.ForeColor = System.Drawing.Color.White
        Me.ultraToolbarsManager1.Ribbon.TabSettings.Appearance = Appearance50
        Appearance51.BackColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(84, Byte), Integer), CType(CType(94, Byte), Integer))
        Appearance51.BorderAlpha = Infragistics.Win.Alpha.Opaque
        Me.ultraToolbarsManager1.Ribbon.TabSettings.SelectedTabItemAppearance = Appearance51
        Appearance52.BackColor = System.Drawing.Color.FromArgb(CType(CType(67, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(152, Byte), Integer))
        Me.ultraToolbarsManager1.Ribbon.TabSettings.TabItemAppearance = Appearance52
        Me.ultraToolbarsManager1.Ribbon.Visible = True
        Me.ultraToolbarsManager1.RuntimeCustomizationOptions = Infragistics.Win.UltraWinToolbars.RuntimeCustomizationOptions.None
        Me.ultraToolbarsManager1.SettingsKey = "4"
        Me.ultraToolbarsManager1.ShowFontNamesInFont = False
        Me.ultraToolbarsManager1.ShowFullMenusDelay = 0
        Me.ultraToolbarsManager1.ShowToolTips = False
        Me.ultraToolbarsManager1.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.Office2010
        ControlContainerTool4.ControlName = "PanelDatabase"
        ControlContainerTool4.SharedPropsInternal.Width = 134
        Appearance53.BackColor = System.Drawing.Color.OrangeRed
        Appearance53.Image = My.Resources.Resources.eb_Refresh2
        ButtonTool1.SharedPropsInternal.AppearancesLarge.Appearance = Appearance53
        ButtonTool1.SharedPropsInternal.Caption = "Refresh"
        Appearance54.Image = My.Resources.Resources.eb_Print
        ButtonTool2.SharedPropsInternal.AppearancesLarge.Appearance = Appearance54
        ButtonTool2.SharedPropsInternal.Caption = "Print"
        Appearance55.Image = My.Resources.Resources.eb_Export
        ButtonTool7.SharedPropsInternal.AppearancesLarge.Appearance = Appearance55
        ButtonTool7.SharedPropsInternal.Caption = "Export to Excel"
        Appearance56.Image = My.Resources.Resources.eb_Filter_Remove
        ButtonTool8.SharedPropsInternal.AppearancesLarge.Appearance = Appearance56
        ButtonTool8.SharedPropsInternal.Caption = "Remove Filters"
        ControlContainerTool5.ControlName = "PanelNowDoing"
        ControlContainerTool6.ControlName = "PanelDates"
        ControlContainerTool7.ControlName = "PanelFilters"
        Me.ultraToolbarsManager1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ControlContainerTool4, ButtonTool1, ButtonTool2, ButtonTool7, ButtonTool8, ControlContainerTool5, ControlContainerTool6, ControlContainerTool7})
        Me.ultraToolbarsManager1.UseAppStyling = False
        Me.ultraToolbarsManager1.UseOsThemes = Infragistics.Win.DefaultableBoolean.[True]
        '
        'CASH_DISBBindingSource
        '
        Me.CASH_DISBBindingSource.DataMember = "CASH_DISB"
        Me.CASH_DISBBindingSource.DataSource = Me.DsCashAnalysis
        '
        'DsCashAnalysis
        '
        Me.DsCashAnalysis.DataSetName = "DsCashAnalysis"
        Me.DsCashAnalysis.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'CASH_RECEIPTSBindingSource
        '
        Me.CASH_RECEIPTSBindingSource.DataMember = "CASH_RECEIPTS"
        Me.CASH_RECEIPTSBindingSource.DataSource = Me.DsCashAnalysis
        '
        'BANK_ACCOUNTBindingSource
        '
        Me.BANK_ACCOUNTBindingSource.DataMember = "BANK_ACCOUNT"
        Me.BANK_ACCOUNTBindingSource.DataSource = Me.DsCashAnalysis
        '
        'TableAdapterManager
        '
        Me.TableAdapterManager.BackupDataSetBeforeUpdate = False
        Me.TableAdapterManager.Connection = Nothing
        Me.TableAdapterManager.UpdateOrder = ZenneTec.DsCashAnalysisTableAdapters.TableAdapterManager.UpdateOrderOption.InsertUpdateDelete
        '
        'BANK_ACCOUNTTableAdapter
        '
        Me.BANK_ACCOUNTTableAdapter.ClearBeforeFill = True
        '
        'FCashAnalysis
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1204, 662)
        Me.Controls.Add(Me.UltraTabControl1)
        Me.Controls.Add(Me.PanelDatabase)
        Me.Controls.Add(Me.PanelDates)
        Me.Controls.Add(Me.PanelFilters)
        Me.Controls.Add(Me.UltraPanel1)
        Me.Controls.Add(Me._frmOutlookCRM1_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmOutlookCRM1_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._frmOutlookCRM1_Toolbars_Dock_Area_Top)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(1100, 500)
        Me.Name = "FCashAnalysis"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Cash Analysis"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.UltraTabPageControl1.ResumeLayout(False)
        CType(Me.DGV_CASH_DISBURSEMENTS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        CType(Me.DGV_CASH_RECEIPTS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMBO_BANK_ACC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_CHEQUE_NO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CAL_END, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CAL_START, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMBO_DATABASES, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraPanel1.ClientArea.ResumeLayout(False)
        Me.UltraPanel1.ClientArea.PerformLayout()
        Me.UltraPanel1.ResumeLayout(False)
        Me.PanelFilters.ClientArea.ResumeLayout(False)
        Me.PanelFilters.ClientArea.PerformLayout()
        Me.PanelFilters.ResumeLayout(False)
        CType(Me.CHK_INCLUDE_UNCLEARED_CHEQUES, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelDates.ClientArea.ResumeLayout(False)
        Me.PanelDates.ClientArea.PerformLayout()
        Me.PanelDates.ResumeLayout(False)
        Me.PanelDatabase.ClientArea.ResumeLayout(False)
        Me.PanelDatabase.ClientArea.PerformLayout()
        Me.PanelDatabase.ResumeLayout(False)
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabControl1.ResumeLayout(False)
        CType(Me.ultraToolbarsManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CASH_DISBBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsCashAnalysis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CASH_RECEIPTSBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BANK_ACCOUNTBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DGV_CASH_DISBURSEMENTS As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents CMBO_DATABASES As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents DsCashAnalysis As ZenneTec.DsCashAnalysis
    Friend WithEvents CASH_DISBBindingSource As BindingSource
    Friend WithEvents TableAdapterManager As ZenneTec.DsCashAnalysisTableAdapters.TableAdapterManager
    Friend WithEvents TB_CHEQUE_NO As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents CAL_END As Infragistics.Win.UltraWinSchedule.UltraCalendarCombo
    Friend WithEvents CAL_START As Infragistics.Win.UltraWinSchedule.UltraCalendarCombo
    Friend WithEvents CHK_INCLUDE_UNCLEARED_CHEQUES As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents CMBO_BANK_ACC As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents BANK_ACCOUNTBindingSource As BindingSource
    Friend WithEvents BANK_ACCOUNTTableAdapter As ZenneTec.DsCashAnalysisTableAdapters.BANK_ACCOUNTTableAdapter
    Friend WithEvents SaveFileCashAnalysis As SaveFileDialog
    Friend WithEvents UltraGridExcelExporter1 As Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter
    Friend WithEvents InboxControlStyler1 As Infragistics.Win.AppStyling.Runtime.InboxControlStyler
    Friend WithEvents UltraPanel1 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents UltraGridFilterUIProvider1 As Infragistics.Win.SupportDialogs.FilterUIProvider.UltraGridFilterUIProvider
    Friend WithEvents PanelDates As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents PanelDatabase As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents LBL_DATE_END As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents LBL_DATE_START As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents PanelFilters As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Private WithEvents _frmOutlookCRM1_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Private WithEvents ultraToolbarsManager1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Private WithEvents _frmOutlookCRM1_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Private WithEvents _frmOutlookCRM1_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Private WithEvents _frmOutlookCRM1_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents LblTitle As Label
    Friend WithEvents BtnResetGridLayout As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents UltraTabControl1 As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents DGV_CASH_RECEIPTS As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents CASH_RECEIPTSBindingSource As BindingSource
    Friend WithEvents AppStylistRuntime1 As Infragistics.Win.AppStyling.Runtime.AppStylistRuntime
End Class
