<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FGenericAudits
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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("AP_GL_ACC_AUDIT", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SITE_ID")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Vendor_Id")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Vendor_Name")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Invoice_Date")
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Posting_Date")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Invoice_Id")
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Pay_Status")
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Voucher_Id")
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PO")
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PO_Ln")
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Reference")
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PO_Ln_Part_Id")
        Dim UltraGridColumn13 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Part_Description")
        Dim UltraGridColumn14 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Qty")
        Dim UltraGridColumn15 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Amount")
        Dim UltraGridColumn16 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FixedChargeAmount")
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance1 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.ComplementCondition(New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, CObj("0"), False, GetType(String)))}, New Infragistics.Win.Appearance() {Appearance2})
        Dim UltraGridColumn17 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TotalAmount")
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn18 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Voucher_GL_Acc")
        Dim UltraGridColumn19 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Voucher_GL_Acc_Desc")
        Dim UltraGridColumn20 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PO_Expense_GL_Acc")
        Dim UltraGridColumn21 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PO Expense GL Acc Desc")
        Dim UltraGridColumn22 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("User_Id")
        Dim UltraGridColumn23 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Currency")
        Dim UltraGridColumn24 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SELL_RATE")
        Dim UltraGridColumn25 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PO_Ln_User_1")
        Dim UltraGridColumn26 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PO_Ln_User_2")
        Dim UltraGridColumn27 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PO_Ln_User_3")
        Dim UltraGridColumn28 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PO_Ln_User_4")
        Dim UltraGridColumn29 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PO_Ln_User_5")
        Dim UltraGridColumn30 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PO_Ln_User_6")
        Dim UltraGridColumn31 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PO_Ln_User_7")
        Dim UltraGridColumn32 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PO_Ln_User_8")
        Dim UltraGridColumn33 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PO_Ln_User_9")
        Dim UltraGridColumn34 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PO_Ln_User_10")
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Reset Grid Layout (display default/common columns)", Infragistics.Win.ToolTipImage.None, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraGridBand2 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("AuditDTO", -1)
        Dim UltraGridColumn35 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Id")
        Dim UltraGridColumn36 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AuditPackageId")
        Dim UltraGridColumn37 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Area")
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance2 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, CObj("Costing"), False, GetType(String)), New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, CObj("Manufacturing"), False, GetType(String)), New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, CObj("Purchasing"), False, GetType(String)), New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, CObj("System"), False, GetType(String))}, New Infragistics.Win.Appearance() {Appearance8, Appearance9, Appearance10, Appearance11})
        Dim UltraGridColumn38 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LastModified")
        Dim UltraGridColumn39 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Sequence")
        Dim UltraGridColumn40 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Name")
        Dim UltraGridColumn41 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Query")
        Dim UltraGridColumn42 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Explanation")
        Dim UltraGridColumn43 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("InternalNotes")
        Dim UltraGridColumn44 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RecordsAffected")
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance3 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.ComplementCondition(New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, CObj("0"), True, GetType(String)))}, New Infragistics.Win.Appearance() {Appearance12})
        Dim UltraGridColumn45 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Amount")
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance4 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.ComplementCondition(New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, CObj("0"), False, GetType(String)))}, New Infragistics.Win.Appearance() {Appearance13})
        Dim UltraGridColumn46 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SpecialInstructions")
        Dim UltraGridColumn47 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DevStatus")
        Dim UltraGridColumn48 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("IsCustomAudit")
        Dim UltraGridColumn49 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BtnRun", 0)
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim DateButton1 As Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton = New Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton()
        Dim DateButton2 As Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton = New Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("TabAudits")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("GroupDateFilters")
        Dim ControlContainerTool1 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("CtrolContDates")
        Dim RibbonGroup2 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("GroupVoucherFilter")
        Dim ControlContainerTool2 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("CtrolContFilters")
        Dim RibbonGroup3 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("AU3")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Refresh AP")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Run All Audits")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Refresh Audits")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Remove Filters")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Export to Excel")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Print")
        Dim RibbonGroup4 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("AU4")
        Dim ControlContainerTool3 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("ContCtrolDatabase")
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ControlContainerTool4 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("ContCtrolDatabase")
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Refresh AP")
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Print")
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Export to Excel")
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Remove Filters")
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ControlContainerTool5 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("CtrolContNowDoing")
        Dim ControlContainerTool6 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("CtrolContDates")
        Dim ControlContainerTool7 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("CtrolContFilters")
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Run All Audits")
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Refresh Audits")
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FGenericAudits))
        Me.UltraTabPageControl6 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.DGV_AP_AUDITS = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.AP_GL_ACC_AUDITBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DsAudit = New ElmeLia.DsAudit()
        Me.UltraPanel1 = New Infragistics.Win.Misc.UltraPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Lbl_Tot_row_number_DGV_AUDITS = New System.Windows.Forms.Label()
        Me.BtnResetGridLayout = New Infragistics.Win.Misc.UltraButton()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.DGV_RESULTS = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.SplitterResultHorizontal = New Infragistics.Win.Misc.UltraSplitter()
        Me.PanelExcutionRulesAndExplanation = New Infragistics.Win.Misc.UltraPanel()
        Me.ElementHostExplanationExecution = New System.Windows.Forms.Integration.ElementHost()
        Me.UC_TextEditorExplanationExecution = New ElmeLia.UC_TextEditor()
        Me.UltraSplitterVerticalTopSmallExecution = New Infragistics.Win.Misc.UltraSplitter()
        Me.DGV_RULES_EXECUTION = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.AuditDTOBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.PanelResultsTopWithLabels = New Infragistics.Win.Misc.UltraPanel()
        Me.LblTitle = New System.Windows.Forms.Label()
        Me.LBL_NOW_DOING = New System.Windows.Forms.Label()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.PanelFilters = New Infragistics.Win.Misc.UltraPanel()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.CHK_PO_GL_EXPENSE_ONLY = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.TB_VOUCHER_ID = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.PanelDatabase = New Infragistics.Win.Misc.UltraPanel()
        Me.CMBO_DATABASES = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.PanelDates = New Infragistics.Win.Misc.UltraPanel()
        Me.LBL_DATE_END = New Infragistics.Win.Misc.UltraLabel()
        Me.LBL_DATE_START = New Infragistics.Win.Misc.UltraLabel()
        Me.CAL_START = New Infragistics.Win.UltraWinSchedule.UltraCalendarCombo()
        Me.CAL_END = New Infragistics.Win.UltraWinSchedule.UltraCalendarCombo()
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.InboxControlStyler1 = New Infragistics.Win.AppStyling.Runtime.InboxControlStyler(Me.components)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.ultraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.MainTabControl = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.Worker = New System.ComponentModel.BackgroundWorker()
        Me.UltraTabPageControl6.SuspendLayout()
        CType(Me.DGV_AP_AUDITS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AP_GL_ACC_AUDITBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsAudit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraPanel1.ClientArea.SuspendLayout()
        Me.UltraPanel1.SuspendLayout()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.DGV_RESULTS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelExcutionRulesAndExplanation.ClientArea.SuspendLayout()
        Me.PanelExcutionRulesAndExplanation.SuspendLayout()
        CType(Me.DGV_RULES_EXECUTION, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AuditDTOBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelResultsTopWithLabels.ClientArea.SuspendLayout()
        Me.PanelResultsTopWithLabels.SuspendLayout()
        Me.UltraTabPageControl1.SuspendLayout()
        Me.PanelFilters.ClientArea.SuspendLayout()
        Me.PanelFilters.SuspendLayout()
        CType(Me.CHK_PO_GL_EXPENSE_ONLY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_VOUCHER_ID, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelDatabase.ClientArea.SuspendLayout()
        Me.PanelDatabase.SuspendLayout()
        CType(Me.CMBO_DATABASES, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelDates.ClientArea.SuspendLayout()
        Me.PanelDates.SuspendLayout()
        CType(Me.CAL_START, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CAL_END, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ultraToolbarsManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MainTabControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainTabControl.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraTabPageControl6
        '
        Me.UltraTabPageControl6.Controls.Add(Me.DGV_AP_AUDITS)
        Me.UltraTabPageControl6.Controls.Add(Me.UltraPanel1)
        Me.UltraTabPageControl6.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabPageControl6.Name = "UltraTabPageControl6"
        Me.UltraTabPageControl6.Size = New System.Drawing.Size(1198, 486)
        '
        'DGV_AP_AUDITS
        '
        Me.DGV_AP_AUDITS.DataSource = Me.AP_GL_ACC_AUDITBindingSource
        Appearance1.TextVAlignAsString = "Middle"
        Me.DGV_AP_AUDITS.DisplayLayout.Appearance = Appearance1
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn2.Header.VisiblePosition = 1
        UltraGridColumn3.Header.VisiblePosition = 2
        UltraGridColumn4.Header.VisiblePosition = 3
        UltraGridColumn5.Header.VisiblePosition = 4
        UltraGridColumn6.Header.VisiblePosition = 5
        UltraGridColumn7.Header.VisiblePosition = 6
        UltraGridColumn8.Header.VisiblePosition = 7
        UltraGridColumn9.Header.VisiblePosition = 8
        UltraGridColumn10.Header.VisiblePosition = 9
        UltraGridColumn11.Header.VisiblePosition = 10
        UltraGridColumn12.Header.VisiblePosition = 11
        UltraGridColumn13.Header.VisiblePosition = 12
        UltraGridColumn14.Header.VisiblePosition = 13
        UltraGridColumn15.Header.VisiblePosition = 14
        UltraGridColumn16.Header.VisiblePosition = 15
        Appearance2.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(246, Byte), Integer))
        Appearance2.ForeColor = System.Drawing.Color.Black
        UltraGridColumn16.ValueBasedAppearance = ConditionValueAppearance1
        Appearance3.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        UltraGridColumn17.CellAppearance = Appearance3
        UltraGridColumn17.Header.VisiblePosition = 16
        UltraGridColumn18.Header.VisiblePosition = 17
        UltraGridColumn19.Header.VisiblePosition = 18
        UltraGridColumn20.Header.VisiblePosition = 19
        UltraGridColumn21.Header.VisiblePosition = 20
        UltraGridColumn22.Header.VisiblePosition = 21
        UltraGridColumn23.Header.VisiblePosition = 22
        UltraGridColumn24.Header.VisiblePosition = 23
        UltraGridColumn25.Header.VisiblePosition = 24
        UltraGridColumn26.Header.VisiblePosition = 25
        UltraGridColumn27.Header.VisiblePosition = 26
        UltraGridColumn28.Header.VisiblePosition = 27
        UltraGridColumn29.Header.VisiblePosition = 28
        UltraGridColumn30.Header.VisiblePosition = 29
        UltraGridColumn31.Header.VisiblePosition = 30
        UltraGridColumn32.Header.VisiblePosition = 31
        UltraGridColumn33.Header.VisiblePosition = 32
        UltraGridColumn34.Header.VisiblePosition = 33
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3, UltraGridColumn4, UltraGridColumn5, UltraGridColumn6, UltraGridColumn7, UltraGridColumn8, UltraGridColumn9, UltraGridColumn10, UltraGridColumn11, UltraGridColumn12, UltraGridColumn13, UltraGridColumn14, UltraGridColumn15, UltraGridColumn16, UltraGridColumn17, UltraGridColumn18, UltraGridColumn19, UltraGridColumn20, UltraGridColumn21, UltraGridColumn22, UltraGridColumn23, UltraGridColumn24, UltraGridColumn25, UltraGridColumn26, UltraGridColumn27, UltraGridColumn28, UltraGridColumn29, UltraGridColumn30, UltraGridColumn31, UltraGridColumn32, UltraGridColumn33, UltraGridColumn34})
        Me.DGV_AP_AUDITS.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.DGV_AP_AUDITS.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_AP_AUDITS.DisplayLayout.MaxColScrollRegions = 1
        Me.DGV_AP_AUDITS.DisplayLayout.MaxRowScrollRegions = 1
        Me.DGV_AP_AUDITS.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.DGV_AP_AUDITS.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_AP_AUDITS.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_AP_AUDITS.DisplayLayout.Override.AllowRowSummaries = Infragistics.Win.UltraWinGrid.AllowRowSummaries.OnBottom
        Me.DGV_AP_AUDITS.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Appearance4.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DGV_AP_AUDITS.DisplayLayout.Override.CellAppearance = Appearance4
        Me.DGV_AP_AUDITS.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.DGV_AP_AUDITS.DisplayLayout.Override.CellPadding = 0
        Appearance5.TextHAlignAsString = "Center"
        Me.DGV_AP_AUDITS.DisplayLayout.Override.HeaderAppearance = Appearance5
        Me.DGV_AP_AUDITS.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DGV_AP_AUDITS.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.XPThemed
        Appearance6.BackColor = System.Drawing.Color.Orange
        Me.DGV_AP_AUDITS.DisplayLayout.Override.HotTrackRowAppearance = Appearance6
        Me.DGV_AP_AUDITS.DisplayLayout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.SeparateElement
        Me.DGV_AP_AUDITS.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_AP_AUDITS.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DGV_AP_AUDITS.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DGV_AP_AUDITS.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DGV_AP_AUDITS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_AP_AUDITS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_AP_AUDITS.Location = New System.Drawing.Point(0, 34)
        Me.DGV_AP_AUDITS.Name = "DGV_AP_AUDITS"
        Me.DGV_AP_AUDITS.Size = New System.Drawing.Size(1198, 452)
        Me.DGV_AP_AUDITS.TabIndex = 0
        Me.DGV_AP_AUDITS.Text = "Account Payable Audit"
        '
        'AP_GL_ACC_AUDITBindingSource
        '
        Me.AP_GL_ACC_AUDITBindingSource.DataMember = "AP_GL_ACC_AUDIT"
        Me.AP_GL_ACC_AUDITBindingSource.DataSource = Me.DsAudit
        '
        'DsAudit
        '
        Me.DsAudit.DataSetName = "DsAudit"
        Me.DsAudit.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'UltraPanel1
        '
        '
        'UltraPanel1.ClientArea
        '
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Label1)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Lbl_Tot_row_number_DGV_AUDITS)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.BtnResetGridLayout)
        Me.UltraPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.UltraPanel1.Location = New System.Drawing.Point(0, 0)
        Me.UltraPanel1.Name = "UltraPanel1"
        Me.UltraPanel1.Size = New System.Drawing.Size(1198, 34)
        Me.UltraPanel1.TabIndex = 133
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(587, 7)
        Me.Label1.Name = "Label1"
        Me.InboxControlStyler1.SetStyleSettings(Me.Label1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[False]))
        Me.Label1.Size = New System.Drawing.Size(287, 20)
        Me.Label1.TabIndex = 133
        Me.Label1.Text = "Account Payable Audits / Checklist"
        '
        'Lbl_Tot_row_number_DGV_AUDITS
        '
        Me.Lbl_Tot_row_number_DGV_AUDITS.AutoSize = True
        Me.Lbl_Tot_row_number_DGV_AUDITS.Location = New System.Drawing.Point(7, 9)
        Me.Lbl_Tot_row_number_DGV_AUDITS.Name = "Lbl_Tot_row_number_DGV_AUDITS"
        Me.InboxControlStyler1.SetStyleSettings(Me.Lbl_Tot_row_number_DGV_AUDITS, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[False]))
        Me.Lbl_Tot_row_number_DGV_AUDITS.Size = New System.Drawing.Size(37, 13)
        Me.Lbl_Tot_row_number_DGV_AUDITS.TabIndex = 3
        Me.Lbl_Tot_row_number_DGV_AUDITS.Text = "Rows:"
        '
        'BtnResetGridLayout
        '
        Me.BtnResetGridLayout.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance7.Image = My.Resources.Resources.eb_Layouts
        Me.BtnResetGridLayout.Appearance = Appearance7
        Me.BtnResetGridLayout.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnResetGridLayout.Location = New System.Drawing.Point(1162, 3)
        Me.BtnResetGridLayout.Name = "BtnResetGridLayout"
        Me.BtnResetGridLayout.Size = New System.Drawing.Size(24, 24)
        Me.BtnResetGridLayout.TabIndex = 132
        UltraToolTipInfo1.ToolTipText = "Reset Grid Layout (display default/common columns)"
        UltraToolTipInfo1.ToolTipTextFormatted = "Reset Grid Layout (display default/common columns)"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.BtnResetGridLayout, UltraToolTipInfo1)
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.DGV_RESULTS)
        Me.UltraTabPageControl2.Controls.Add(Me.SplitterResultHorizontal)
        Me.UltraTabPageControl2.Controls.Add(Me.PanelExcutionRulesAndExplanation)
        Me.UltraTabPageControl2.Controls.Add(Me.PanelResultsTopWithLabels)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(1198, 461)
        '
        'DGV_RESULTS
        '
        Me.DGV_RESULTS.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.DGV_RESULTS.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_RESULTS.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_RESULTS.DisplayLayout.Override.AllowRowSummaries = Infragistics.Win.UltraWinGrid.AllowRowSummaries.OnBottom
        Me.DGV_RESULTS.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_RESULTS.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_RESULTS.DisplayLayout.Override.SummaryDisplayArea = CType((((Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.GroupByRowsFooter Or Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.BottomFixed) _
            Or Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.BottomScrollingRegion) _
            Or Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.BottomFixedRight), Infragistics.Win.UltraWinGrid.SummaryDisplayAreas)
        Me.DGV_RESULTS.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DGV_RESULTS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_RESULTS.Location = New System.Drawing.Point(0, 234)
        Me.DGV_RESULTS.Name = "DGV_RESULTS"
        Me.DGV_RESULTS.Size = New System.Drawing.Size(1198, 227)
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
        Me.SplitterResultHorizontal.Size = New System.Drawing.Size(1198, 6)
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
        Me.PanelExcutionRulesAndExplanation.Size = New System.Drawing.Size(1198, 192)
        Me.PanelExcutionRulesAndExplanation.TabIndex = 7
        '
        'ElementHostExplanationExecution
        '
        Me.ElementHostExplanationExecution.BackColor = System.Drawing.Color.Transparent
        Me.ElementHostExplanationExecution.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ElementHostExplanationExecution.Location = New System.Drawing.Point(768, 0)
        Me.ElementHostExplanationExecution.Name = "ElementHostExplanationExecution"
        Me.ElementHostExplanationExecution.Size = New System.Drawing.Size(430, 192)
        Me.InboxControlStyler1.SetStyleSettings(Me.ElementHostExplanationExecution, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[False]))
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
        Me.DGV_RULES_EXECUTION.DataSource = Me.AuditDTOBindingSource
        Me.DGV_RULES_EXECUTION.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn35.Header.VisiblePosition = 0
        UltraGridColumn35.Hidden = True
        UltraGridColumn35.Width = 19
        UltraGridColumn36.Header.VisiblePosition = 1
        UltraGridColumn36.Hidden = True
        UltraGridColumn36.Width = 58
        UltraGridColumn37.Header.VisiblePosition = 2
        Appearance8.BackColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer))
        Appearance8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(211, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(75, Byte), Integer))
        Appearance9.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(242, Byte), Integer))
        Appearance9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(72, Byte), Integer), CType(CType(137, Byte), Integer), CType(CType(45, Byte), Integer))
        Appearance10.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(252, Byte), Integer))
        Appearance10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(121, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(172, Byte), Integer))
        Appearance11.BackColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(243, Byte), Integer))
        Appearance11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(54, Byte), Integer))
        UltraGridColumn37.ValueBasedAppearance = ConditionValueAppearance2
        UltraGridColumn37.Width = 96
        UltraGridColumn38.Header.VisiblePosition = 3
        UltraGridColumn38.Hidden = True
        UltraGridColumn38.Width = 49
        UltraGridColumn39.Header.Caption = "Seq#"
        UltraGridColumn39.Header.VisiblePosition = 4
        UltraGridColumn39.MaxWidth = 60
        UltraGridColumn39.Width = 47
        UltraGridColumn40.Header.VisiblePosition = 5
        UltraGridColumn40.Width = 369
        UltraGridColumn41.Header.VisiblePosition = 6
        UltraGridColumn41.Hidden = True
        UltraGridColumn41.Width = 54
        UltraGridColumn42.Header.VisiblePosition = 7
        UltraGridColumn42.Hidden = True
        UltraGridColumn42.Width = 59
        UltraGridColumn43.Header.VisiblePosition = 8
        UltraGridColumn43.Hidden = True
        UltraGridColumn43.Width = 72
        UltraGridColumn44.Header.Caption = "Records Affected"
        UltraGridColumn44.Header.VisiblePosition = 9
        Appearance12.BackColor = System.Drawing.Color.FromArgb(CType(CType(121, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(172, Byte), Integer))
        Appearance12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(252, Byte), Integer))
        UltraGridColumn44.ValueBasedAppearance = ConditionValueAppearance3
        UltraGridColumn44.Width = 93
        UltraGridColumn45.Header.VisiblePosition = 10
        Appearance13.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(153, Byte), Integer))
        Appearance13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(254, Byte), Integer))
        UltraGridColumn45.ValueBasedAppearance = ConditionValueAppearance4
        UltraGridColumn45.Width = 81
        UltraGridColumn46.Header.VisiblePosition = 11
        UltraGridColumn46.Hidden = True
        UltraGridColumn46.Width = 96
        UltraGridColumn47.Header.VisiblePosition = 12
        UltraGridColumn47.Hidden = True
        UltraGridColumn47.Width = 89
        UltraGridColumn48.Header.VisiblePosition = 13
        UltraGridColumn48.Hidden = True
        UltraGridColumn48.Width = 92
        UltraGridColumn49.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
        Appearance14.Image = My.Resources.Resources.eb_Run
        Appearance14.ImageHAlign = Infragistics.Win.HAlign.Center
        UltraGridColumn49.CellButtonAppearance = Appearance14
        UltraGridColumn49.DataType = GetType(System.Drawing.Bitmap)
        UltraGridColumn49.Header.Caption = "Run"
        UltraGridColumn49.Header.VisiblePosition = 14
        UltraGridColumn49.MaxWidth = 70
        UltraGridColumn49.NullText = ""
        UltraGridColumn49.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Button
        UltraGridColumn49.Width = 55
        UltraGridBand2.AddButtonCaption = "Run Audit"
        UltraGridBand2.AddButtonToolTipText = "Runs the selected audit"
        UltraGridBand2.Columns.AddRange(New Object() {UltraGridColumn35, UltraGridColumn36, UltraGridColumn37, UltraGridColumn38, UltraGridColumn39, UltraGridColumn40, UltraGridColumn41, UltraGridColumn42, UltraGridColumn43, UltraGridColumn44, UltraGridColumn45, UltraGridColumn46, UltraGridColumn47, UltraGridColumn48, UltraGridColumn49})
        Me.DGV_RULES_EXECUTION.DisplayLayout.BandsSerializer.Add(UltraGridBand2)
        Me.DGV_RULES_EXECUTION.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_RULES_EXECUTION.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.DGV_RULES_EXECUTION.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_RULES_EXECUTION.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_RULES_EXECUTION.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_RULES_EXECUTION.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.DGV_RULES_EXECUTION.Dock = System.Windows.Forms.DockStyle.Left
        Me.DGV_RULES_EXECUTION.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_RULES_EXECUTION.Location = New System.Drawing.Point(0, 0)
        Me.DGV_RULES_EXECUTION.Name = "DGV_RULES_EXECUTION"
        Me.DGV_RULES_EXECUTION.Size = New System.Drawing.Size(762, 192)
        Me.DGV_RULES_EXECUTION.TabIndex = 1
        '
        'AuditDTOBindingSource
        '
        Me.AuditDTOBindingSource.DataSource = GetType(BMScommon.Models.Audits.AuditDTO)
        '
        'PanelResultsTopWithLabels
        '
        '
        'PanelResultsTopWithLabels.ClientArea
        '
        Me.PanelResultsTopWithLabels.ClientArea.Controls.Add(Me.LblTitle)
        Me.PanelResultsTopWithLabels.ClientArea.Controls.Add(Me.LBL_NOW_DOING)
        Me.PanelResultsTopWithLabels.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelResultsTopWithLabels.Location = New System.Drawing.Point(0, 0)
        Me.PanelResultsTopWithLabels.Name = "PanelResultsTopWithLabels"
        Me.PanelResultsTopWithLabels.Size = New System.Drawing.Size(1198, 36)
        Me.PanelResultsTopWithLabels.TabIndex = 0
        '
        'LblTitle
        '
        Me.LblTitle.AutoSize = True
        Me.LblTitle.BackColor = System.Drawing.Color.Transparent
        Me.LblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTitle.Location = New System.Drawing.Point(587, 8)
        Me.LblTitle.Name = "LblTitle"
        Me.InboxControlStyler1.SetStyleSettings(Me.LblTitle, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[False]))
        Me.LblTitle.Size = New System.Drawing.Size(24, 20)
        Me.LblTitle.TabIndex = 105
        Me.LblTitle.Text = "..."
        '
        'LBL_NOW_DOING
        '
        Me.LBL_NOW_DOING.AutoSize = True
        Me.LBL_NOW_DOING.BackColor = System.Drawing.Color.Transparent
        Me.LBL_NOW_DOING.Location = New System.Drawing.Point(15, 11)
        Me.LBL_NOW_DOING.Name = "LBL_NOW_DOING"
        Me.InboxControlStyler1.SetStyleSettings(Me.LBL_NOW_DOING, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[False]))
        Me.LBL_NOW_DOING.Size = New System.Drawing.Size(10, 13)
        Me.LBL_NOW_DOING.TabIndex = 6
        Me.LBL_NOW_DOING.Text = "."
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.PanelFilters)
        Me.UltraTabPageControl1.Controls.Add(Me.PanelDatabase)
        Me.UltraTabPageControl1.Controls.Add(Me.PanelDates)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(1198, 461)
        '
        'PanelFilters
        '
        Appearance18.BackColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(84, Byte), Integer), CType(CType(94, Byte), Integer))
        Appearance18.BorderAlpha = Infragistics.Win.Alpha.Opaque
        Me.PanelFilters.Appearance = Appearance18
        Me.PanelFilters.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        '
        'PanelFilters.ClientArea
        '
        Me.PanelFilters.ClientArea.Controls.Add(Me.UltraLabel2)
        Me.PanelFilters.ClientArea.Controls.Add(Me.CHK_PO_GL_EXPENSE_ONLY)
        Me.PanelFilters.ClientArea.Controls.Add(Me.TB_VOUCHER_ID)
        Me.PanelFilters.ForeColor = System.Drawing.Color.White
        Me.PanelFilters.Location = New System.Drawing.Point(431, 124)
        Me.PanelFilters.Name = "PanelFilters"
        Me.PanelFilters.Size = New System.Drawing.Size(204, 73)
        Me.PanelFilters.TabIndex = 145
        Me.PanelFilters.UseAppStyling = False
        '
        'UltraLabel2
        '
        Appearance19.ForeColor = System.Drawing.Color.White
        Appearance19.TextHAlignAsString = "Right"
        Appearance19.TextVAlignAsString = "Middle"
        Me.UltraLabel2.Appearance = Appearance19
        Me.UltraLabel2.AutoSize = True
        Me.UltraLabel2.Location = New System.Drawing.Point(7, 42)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(50, 14)
        Me.UltraLabel2.TabIndex = 99
        Me.UltraLabel2.Text = "Voucher:"
        Me.UltraLabel2.UseAppStyling = False
        '
        'CHK_PO_GL_EXPENSE_ONLY
        '
        Me.CHK_PO_GL_EXPENSE_ONLY.AutoSize = True
        Me.CHK_PO_GL_EXPENSE_ONLY.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CHK_PO_GL_EXPENSE_ONLY.Location = New System.Drawing.Point(60, 14)
        Me.CHK_PO_GL_EXPENSE_ONLY.Name = "CHK_PO_GL_EXPENSE_ONLY"
        Me.CHK_PO_GL_EXPENSE_ONLY.Size = New System.Drawing.Size(129, 17)
        Me.CHK_PO_GL_EXPENSE_ONLY.TabIndex = 103
        Me.CHK_PO_GL_EXPENSE_ONLY.Text = "PO GL Expense Only"
        '
        'TB_VOUCHER_ID
        '
        Me.TB_VOUCHER_ID.Location = New System.Drawing.Point(63, 40)
        Me.TB_VOUCHER_ID.Name = "TB_VOUCHER_ID"
        Me.TB_VOUCHER_ID.Size = New System.Drawing.Size(126, 21)
        Me.TB_VOUCHER_ID.TabIndex = 98
        '
        'PanelDatabase
        '
        Appearance20.BackColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(84, Byte), Integer), CType(CType(94, Byte), Integer))
        Appearance20.BorderAlpha = Infragistics.Win.Alpha.Opaque
        Me.PanelDatabase.Appearance = Appearance20
        Me.PanelDatabase.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        '
        'PanelDatabase.ClientArea
        '
        Me.PanelDatabase.ClientArea.Controls.Add(Me.CMBO_DATABASES)
        Me.PanelDatabase.Location = New System.Drawing.Point(2, 124)
        Me.PanelDatabase.Name = "PanelDatabase"
        Me.PanelDatabase.Size = New System.Drawing.Size(163, 73)
        Me.PanelDatabase.TabIndex = 143
        Me.PanelDatabase.UseAppStyling = False
        '
        'CMBO_DATABASES
        '
        Me.CMBO_DATABASES.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CMBO_DATABASES.AutoSize = False
        Me.CMBO_DATABASES.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.CMBO_DATABASES.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMBO_DATABASES.Location = New System.Drawing.Point(8, 22)
        Me.CMBO_DATABASES.Name = "CMBO_DATABASES"
        Me.CMBO_DATABASES.Size = New System.Drawing.Size(145, 28)
        Me.CMBO_DATABASES.TabIndex = 1
        '
        'PanelDates
        '
        Appearance21.BackColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(84, Byte), Integer), CType(CType(94, Byte), Integer))
        Appearance21.BorderAlpha = Infragistics.Win.Alpha.Opaque
        Me.PanelDates.Appearance = Appearance21
        Me.PanelDates.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        '
        'PanelDates.ClientArea
        '
        Me.PanelDates.ClientArea.Controls.Add(Me.LBL_DATE_END)
        Me.PanelDates.ClientArea.Controls.Add(Me.LBL_DATE_START)
        Me.PanelDates.ClientArea.Controls.Add(Me.CAL_START)
        Me.PanelDates.ClientArea.Controls.Add(Me.CAL_END)
        Me.PanelDates.Location = New System.Drawing.Point(171, 124)
        Me.PanelDates.Name = "PanelDates"
        Me.PanelDates.Size = New System.Drawing.Size(230, 73)
        Me.PanelDates.TabIndex = 144
        Me.PanelDates.UseAppStyling = False
        '
        'LBL_DATE_END
        '
        Appearance22.ForeColor = System.Drawing.Color.White
        Appearance22.TextHAlignAsString = "Right"
        Appearance22.TextVAlignAsString = "Middle"
        Me.LBL_DATE_END.Appearance = Appearance22
        Me.LBL_DATE_END.AutoSize = True
        Me.LBL_DATE_END.Location = New System.Drawing.Point(11, 44)
        Me.LBL_DATE_END.Name = "LBL_DATE_END"
        Me.LBL_DATE_END.Size = New System.Drawing.Size(95, 14)
        Me.LBL_DATE_END.TabIndex = 99
        Me.LBL_DATE_END.Text = "Posting Date End:"
        Me.LBL_DATE_END.UseAppStyling = False
        '
        'LBL_DATE_START
        '
        Appearance23.ForeColor = System.Drawing.Color.White
        Appearance23.TextHAlignAsString = "Right"
        Appearance23.TextVAlignAsString = "Middle"
        Me.LBL_DATE_START.Appearance = Appearance23
        Me.LBL_DATE_START.AutoSize = True
        Me.LBL_DATE_START.Location = New System.Drawing.Point(7, 17)
        Me.LBL_DATE_START.Name = "LBL_DATE_START"
        Me.LBL_DATE_START.Size = New System.Drawing.Size(99, 14)
        Me.LBL_DATE_START.TabIndex = 98
        Me.LBL_DATE_START.Text = "Posting Date Start:"
        Me.LBL_DATE_START.UseAppStyling = False
        '
        'CAL_START
        '
        Me.CAL_START.DateButtons.Add(DateButton1)
        Me.CAL_START.Location = New System.Drawing.Point(116, 14)
        Me.CAL_START.Name = "CAL_START"
        Me.CAL_START.NonAutoSizeHeight = 21
        Me.CAL_START.Size = New System.Drawing.Size(100, 21)
        Me.CAL_START.TabIndex = 96
        Me.CAL_START.Value = New Date(2019, 3, 6, 0, 0, 0, 0)
        '
        'CAL_END
        '
        Me.CAL_END.DateButtons.Add(DateButton2)
        Me.CAL_END.Location = New System.Drawing.Point(116, 41)
        Me.CAL_END.Name = "CAL_END"
        Me.CAL_END.NonAutoSizeHeight = 21
        Me.CAL_END.Size = New System.Drawing.Size(102, 21)
        Me.CAL_END.TabIndex = 97
        Me.CAL_END.Value = New Date(2019, 3, 6, 0, 0, 0, 0)
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.AutoPopDelay = 100000000
        Me.UltraToolTipManager1.ContainingControl = Me
        Me.UltraToolTipManager1.InitialDelay = 50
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
        'ultraToolbarsManager1
        '
        Me.ultraToolbarsManager1.AlwaysShowMenusExpanded = Infragistics.Win.DefaultableBoolean.[True]
        Me.ultraToolbarsManager1.DesignerFlags = 1
        Me.ultraToolbarsManager1.DockWithinContainer = Me
        Me.ultraToolbarsManager1.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        Me.ultraToolbarsManager1.LockToolbars = True
        Me.ultraToolbarsManager1.MenuAnimationStyle = Infragistics.Win.UltraWinToolbars.MenuAnimationStyle.Roll
        Me.ultraToolbarsManager1.Office2007UICompatibility = False
        Me.ultraToolbarsManager1.Ribbon.AllowAutoHide = Infragistics.Win.DefaultableBoolean.[False]
        Me.ultraToolbarsManager1.Ribbon.Caption = ""
        Appearance24.FontData.SizeInPoints = 9.0!
        Me.ultraToolbarsManager1.Ribbon.CaptionAreaAppearance = Appearance24
        Appearance15.FontData.SizeInPoints = 7.5!
        Appearance15.ForeColor = System.Drawing.Color.White
        Me.ultraToolbarsManager1.Ribbon.GroupSettings.CaptionAppearance = Appearance15
        Appearance16.BackColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(126, Byte), Integer), CType(CType(123, Byte), Integer))
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.HorizontalBump
        Appearance16.BorderAlpha = Infragistics.Win.Alpha.UseAlphaLevel
        Appearance16.BorderColor = System.Drawing.Color.FromArgb(CType(CType(67, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(152, Byte), Integer))
        Appearance16.ForeColor = System.Drawing.Color.White
        Me.ultraToolbarsManager1.Ribbon.GroupSettings.HotTrackAppearance = Appearance16
        Appearance17.ForeColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(187, Byte), Integer), CType(CType(191, Byte), Integer))
        Me.ultraToolbarsManager1.Ribbon.GroupSettings.ToolAppearance = Appearance17
        RibbonTab1.Caption = "Financial Audits"
        RibbonGroup1.Caption = "Date Filters"
        RibbonGroup1.MergeOrder = 10
        ControlContainerTool1.ControlName = "PanelDates"
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ControlContainerTool1})
        RibbonGroup2.Caption = "Filters"
        RibbonGroup2.MergeOrder = 11
        ControlContainerTool2.CanSetWidth = True
        ControlContainerTool2.ControlName = "PanelFilters"
        RibbonGroup2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ControlContainerTool2})
        RibbonGroup3.Caption = "Main Actions"
        RibbonGroup3.MergeOrder = 12
        RibbonGroup3.PreferredToolSize = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool5.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup3.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2, ButtonTool3, ButtonTool4, ButtonTool5, ButtonTool6})
        RibbonGroup4.Caption = "Database"
        RibbonGroup4.MergeOrder = 94
        ControlContainerTool3.ControlName = "PanelDatabase"
        ControlContainerTool3.InstanceProps.Width = 163
        RibbonGroup4.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ControlContainerTool3})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1, RibbonGroup2, RibbonGroup3, RibbonGroup4})
        RibbonTab1.MergeOrder = 3
        Me.ultraToolbarsManager1.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        Me.ultraToolbarsManager1.Ribbon.QuickAccessToolbar.Visible = False
        Appearance25.BackColor = System.Drawing.Color.FromArgb(CType(CType(67, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(152, Byte), Integer))
        Me.ultraToolbarsManager1.Ribbon.TabAreaAppearance = Appearance25
        Appearance26.BackColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(84, Byte), Integer), CType(CType(94, Byte), Integer))
        Appearance26.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Appearance26.BorderAlpha = Infragistics.Win.Alpha.Opaque
        Appearance26.ForeColor = System.Drawing.Color.White
        Me.ultraToolbarsManager1.Ribbon.TabSettings.Appearance = Appearance26
        Appearance27.BackColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(84, Byte), Integer), CType(CType(94, Byte), Integer))
        Appearance27.BorderAlpha = Infragistics.Win.Alpha.Opaque
        Me.ultraToolbarsManager1.Ribbon.TabSettings.SelectedTabItemAppearance = Appearance27
        Appearance28.BackColor = System.Drawing.Color.FromArgb(CType(CType(67, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(152, Byte), Integer))
        Me.ultraToolbarsManager1.Ribbon.TabSettings.TabItemAppearance = Appearance28
        Me.ultraToolbarsManager1.Ribbon.Visible = True
        Me.ultraToolbarsManager1.RuntimeCustomizationOptions = Infragistics.Win.UltraWinToolbars.RuntimeCustomizationOptions.None
        Me.ultraToolbarsManager1.SettingsKey = "4"
        Me.ultraToolbarsManager1.ShowFontNamesInFont = False
        Me.ultraToolbarsManager1.ShowFullMenusDelay = 0
        Me.ultraToolbarsManager1.ShowToolTips = False
        Me.ultraToolbarsManager1.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.Office2010
        ControlContainerTool4.ControlName = "PanelDatabase"
        ControlContainerTool4.SharedPropsInternal.Width = 163
        Appearance29.BackColor = System.Drawing.Color.OrangeRed
        Appearance29.Image = My.Resources.Resources.eb_Refresh2
        ButtonTool7.SharedPropsInternal.AppearancesLarge.Appearance = Appearance29
        ButtonTool7.SharedPropsInternal.Caption = "Refresh AP"
        Appearance30.Image = My.Resources.Resources.eb_Print
        ButtonTool8.SharedPropsInternal.AppearancesLarge.Appearance = Appearance30
        ButtonTool8.SharedPropsInternal.Caption = "Print Summary"
        Appearance31.Image = My.Resources.Resources.eb_Export
        ButtonTool9.SharedPropsInternal.AppearancesLarge.Appearance = Appearance31
        ButtonTool9.SharedPropsInternal.Caption = "Export Details"
        Appearance32.Image = My.Resources.Resources.eb_Filter_Remove
        ButtonTool10.SharedPropsInternal.AppearancesLarge.Appearance = Appearance32
        ButtonTool10.SharedPropsInternal.Caption = "Remove Filters"
        ControlContainerTool5.ControlName = "PanelNowDoing"
        ControlContainerTool6.ControlName = "PanelDates"
        ControlContainerTool7.CanSetWidth = True
        ControlContainerTool7.ControlName = "PanelFilters"
        Appearance33.Image = My.Resources.Resources.Run
        ButtonTool11.SharedPropsInternal.AppearancesSmall.Appearance = Appearance33
        ButtonTool11.SharedPropsInternal.Caption = "Run All Audits"
        Appearance34.Image = My.Resources.Resources.exchange
        ButtonTool12.SharedPropsInternal.AppearancesSmall.Appearance = Appearance34
        ButtonTool12.SharedPropsInternal.Caption = "Update Audits"
        ButtonTool12.SharedPropsInternal.ToolTipText = "Forces the app to check for new audits definitions"
        Me.ultraToolbarsManager1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ControlContainerTool4, ButtonTool7, ButtonTool8, ButtonTool9, ButtonTool10, ControlContainerTool5, ControlContainerTool6, ControlContainerTool7, ButtonTool11, ButtonTool12})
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
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(1204, 1)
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
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(1203, 149)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.Name = "_frmOutlookCRM1_Toolbars_Dock_Area_Right"
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(1, 512)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.ToolbarsManager = Me.ultraToolbarsManager1
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.UseAppStyling = False
        '
        'MainTabControl
        '
        Me.MainTabControl.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.MainTabControl.Controls.Add(Me.UltraTabPageControl2)
        Me.MainTabControl.Controls.Add(Me.UltraTabPageControl6)
        Me.MainTabControl.Controls.Add(Me.UltraTabPageControl1)
        Me.MainTabControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainTabControl.Location = New System.Drawing.Point(1, 149)
        Me.MainTabControl.Name = "MainTabControl"
        Me.MainTabControl.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.MainTabControl.Size = New System.Drawing.Size(1202, 512)
        Me.MainTabControl.TabIndex = 150
        UltraTab1.Key = "AP Audits"
        UltraTab1.TabPage = Me.UltraTabPageControl6
        UltraTab1.Text = "AP Audits"
        UltraTab2.Key = "Extended Tests"
        UltraTab2.TabPage = Me.UltraTabPageControl2
        UltraTab2.Text = "Extended Tests"
        UltraTab3.TabPage = Me.UltraTabPageControl1
        UltraTab3.Text = "Hidden Controls"
        UltraTab3.Visible = False
        Me.MainTabControl.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(1198, 486)
        '
        'Worker
        '
        Me.Worker.WorkerReportsProgress = True
        '
        'FGenericAudits
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(1204, 662)
        Me.Controls.Add(Me.MainTabControl)
        Me.Controls.Add(Me._frmOutlookCRM1_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmOutlookCRM1_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._frmOutlookCRM1_Toolbars_Dock_Area_Top)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(1100, 500)
        Me.Name = "FGenericAudits"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[True]))
        Me.Text = "Accounts Payable Audits"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.UltraTabPageControl6.ResumeLayout(False)
        CType(Me.DGV_AP_AUDITS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AP_GL_ACC_AUDITBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsAudit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraPanel1.ClientArea.ResumeLayout(False)
        Me.UltraPanel1.ClientArea.PerformLayout()
        Me.UltraPanel1.ResumeLayout(False)
        Me.UltraTabPageControl2.ResumeLayout(False)
        CType(Me.DGV_RESULTS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelExcutionRulesAndExplanation.ClientArea.ResumeLayout(False)
        Me.PanelExcutionRulesAndExplanation.ResumeLayout(False)
        CType(Me.DGV_RULES_EXECUTION, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AuditDTOBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelResultsTopWithLabels.ClientArea.ResumeLayout(False)
        Me.PanelResultsTopWithLabels.ClientArea.PerformLayout()
        Me.PanelResultsTopWithLabels.ResumeLayout(False)
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.PanelFilters.ClientArea.ResumeLayout(False)
        Me.PanelFilters.ClientArea.PerformLayout()
        Me.PanelFilters.ResumeLayout(False)
        CType(Me.CHK_PO_GL_EXPENSE_ONLY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_VOUCHER_ID, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelDatabase.ClientArea.ResumeLayout(False)
        Me.PanelDatabase.ResumeLayout(False)
        CType(Me.CMBO_DATABASES, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelDates.ClientArea.ResumeLayout(False)
        Me.PanelDates.ClientArea.PerformLayout()
        Me.PanelDates.ResumeLayout(False)
        CType(Me.CAL_START, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CAL_END, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ultraToolbarsManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MainTabControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainTabControl.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DGV_AP_AUDITS As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents TB_VOUCHER_ID As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents CAL_END As Infragistics.Win.UltraWinSchedule.UltraCalendarCombo
    Friend WithEvents CAL_START As Infragistics.Win.UltraWinSchedule.UltraCalendarCombo
    Friend WithEvents CHK_PO_GL_EXPENSE_ONLY As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents Lbl_Tot_row_number_DGV_AUDITS As System.Windows.Forms.Label
    Friend WithEvents DsAudit As ElmeLia.DsAudit
    Friend WithEvents AP_GL_ACC_AUDITBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents BtnResetGridLayout As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents InboxControlStyler1 As Infragistics.Win.AppStyling.Runtime.InboxControlStyler
    Friend WithEvents UltraPanel1 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents CMBO_DATABASES As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Private WithEvents _frmOutlookCRM1_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Private WithEvents ultraToolbarsManager1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Private WithEvents _frmOutlookCRM1_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Private WithEvents _frmOutlookCRM1_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Private WithEvents _frmOutlookCRM1_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents PanelDatabase As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents PanelDates As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents LBL_DATE_END As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents LBL_DATE_START As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents PanelFilters As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Public WithEvents MainTabControl As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents DGV_RESULTS As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents SplitterResultHorizontal As Infragistics.Win.Misc.UltraSplitter
    Friend WithEvents PanelExcutionRulesAndExplanation As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents ElementHostExplanationExecution As System.Windows.Forms.Integration.ElementHost
    Friend UC_TextEditorExplanationExecution As UC_TextEditor
    Friend WithEvents UltraSplitterVerticalTopSmallExecution As Infragistics.Win.Misc.UltraSplitter
    Friend WithEvents DGV_RULES_EXECUTION As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents PanelResultsTopWithLabels As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents LBL_NOW_DOING As System.Windows.Forms.Label
    Friend WithEvents UltraTabPageControl6 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents Worker As System.ComponentModel.BackgroundWorker
    Friend WithEvents AuditDTOBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LblTitle As System.Windows.Forms.Label
End Class
