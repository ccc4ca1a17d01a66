<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FInventoryBackdated
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DsInventory As WelvoVex.DsInventory
    Friend WithEvents T_INV_BACKDATEDBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents BurdenCostDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents T_INVENTORY_BALANCEBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents DGV_INVENTORY As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents UltraGridExcelExporter1 As Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter
    Friend WithEvents Btn_Refresh As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Btn_export_to_excel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents LBL_TOT_ROWS_DGV_INVENTORY As System.Windows.Forms.Label
    Friend WithEvents Lbl_now_doing As System.Windows.Forms.Label
    Friend WithEvents UltraToolbarsManager1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents FInventoryBackdated_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents _FPrincipal_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _FPrincipal_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _FPrincipal_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _FPrincipal_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents PANEL_MAIN_DATES As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents PANEL_1 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents TAB_CONTROL As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabbedMdiManager1 As Infragistics.Win.UltraWinTabbedMdi.UltraTabbedMdiManager
    Friend WithEvents CHK_RECONCILE_WITH_INV_BAL As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents LalDifference As System.Windows.Forms.Label
    Friend WithEvents Lbl_Difference As System.Windows.Forms.Label
    Friend WithEvents Lbl_Tot_Inventory_balance As System.Windows.Forms.Label
    Friend WithEvents LabInvBalSysCur As System.Windows.Forms.Label
    Friend WithEvents Lbl_Tot_Inventory As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents DT_PICKER As Infragistics.Win.UltraWinSchedule.UltraCalendarCombo
    Friend WithEvents CMBO_POSTING_DATES As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents CHK_SHOW_WHS_DETAIL As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents CMBO_CHART_GROUPEDBY As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CMBO_CHART_TYPE As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents CHK_ADDIOTIONAL_CHART_CONTROLS As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents PANEL_CHART_CONTROL As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents LabelScale As System.Windows.Forms.Label
    Friend WithEvents LabelY As System.Windows.Forms.Label
    Friend WithEvents LabelZ As System.Windows.Forms.Label
    Friend WithEvents LabelX As System.Windows.Forms.Label
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents DGV_INV_EVOLUTION As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents INVENTORY_BALANCE_EVOLUTIONBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents PANEL_INV_EVOLUTION_FILTERS As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Lab_NO_DATA As System.Windows.Forms.Label
    Friend WithEvents LBL_VERSION As System.Windows.Forms.Label
    Friend WithEvents PanelConsumption As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents LBL_MAT_CONSU_START As System.Windows.Forms.Label
    Friend WithEvents DT_START_MAT_CONSUMPTION As Infragistics.Win.UltraWinSchedule.UltraCalendarCombo
    Friend WithEvents DT_END_MAT_CONSUMPTION As Infragistics.Win.UltraWinSchedule.UltraCalendarCombo
    Friend WithEvents CHK_MATERIAL_CONSUMPTION As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents LBL_MAT_CONSU_END As System.Windows.Forms.Label
    Friend WithEvents CMBO_DATABASES As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents UltraTabPageControl4 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents INV_BALANCE_BY_GLBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents DGV_INV_BALANCE_BY_GL As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents CHK_LOAD_ADDITIONAL_PART_INFO As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents LBL_APP_GLOBAL_MSG As System.Windows.Forms.Label
    Friend WithEvents ElementHost1 As System.Windows.Forms.Integration.ElementHost
    Friend WithEvents Btn_Expand_Inv_Gauge As Infragistics.Win.Misc.UltraButton
    Friend WithEvents DsConfig As WelvoVex.DsConfig
    Friend WithEvents UltraProgressBar1 As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents BGW_INV_VALUATION As System.ComponentModel.BackgroundWorker
    Friend WithEvents BGW_VALUE_BY_WHS As System.ComponentModel.BackgroundWorker
    Friend WithEvents LabelTitulo As System.Windows.Forms.Label
    Friend WithEvents LBL_EnhancementReq As System.Windows.Forms.Label
    Friend WithEvents BtnQuickPrintDGV_INVENTORY As Infragistics.Win.Misc.UltraButton
    Friend WithEvents BtnQuickPrintDGV_INV_BALANCE_BY_GL As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraGridFilterUIProvider1 As Infragistics.Win.SupportDialogs.FilterUIProvider.UltraGridFilterUIProvider
    Friend WithEvents BtnResetGridLayout As Infragistics.Win.Misc.UltraButton
    Friend WithEvents LBL_appStylistRuntime As System.Windows.Forms.Label
    Friend WithEvents InboxControlStyler1 As Infragistics.Win.AppStyling.Runtime.InboxControlStyler
    Friend WithEvents AppStylistRuntime1 As Infragistics.Win.AppStyling.Runtime.AppStylistRuntime
    Friend WithEvents UltraPanel2 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents PanelInvBalByGlTop As Infragistics.Win.Misc.UltraPanel
    Friend UC_Gauge_Small As WelvoVex.UC_Gauge
    Friend WithEvents LblSite As System.Windows.Forms.Label
    Friend WithEvents CMBO_SITE As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents CHK_SHOW_LOC_DETAILS As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents OP_STD_COST_SOURCE As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents LblStdCostSource As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents PA_SAVE_LAYOUTS As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents Btn_Load_Layout As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Btn_Save_Layout As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraPanel1 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents BtnRemoveFilters As Infragistics.Win.Misc.UltraButton
    Friend UC_Gauge2 As WelvoVex.UC_Gauge
    Friend WithEvents PanelTop As Infragistics.Win.Misc.UltraPanel
    Friend InventoryStatsChart1 As BravoBex.FancyCharts.InventoryCharts.InventoryStatsChart
    Friend WithEvents OpChart As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents ChckAddInvStatsAndChart As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents Btn_ALLOW_PIN_COL As Infragistics.Win.Misc.UltraButton
    Friend WithEvents BtnShowGridHorizontalScrollBar As Infragistics.Win.Misc.UltraButton
    Friend WithEvents CMBO_POSTING_DATES_ALTERNATIVE_FOR_GL_BALANCES As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents ChkGetGlBalanceForAlternativeMonth As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents BtnGetGlBalanceForAlternativeMonth As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraSplitter1 As Infragistics.Win.Misc.UltraSplitter
    Friend WithEvents PanelCharts As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents ElementHostWpf As System.Windows.Forms.Integration.ElementHost
    Friend InvTransHistoryChart1 As BravoBex.FancyCharts.InventoryCharts.InvTransHistoryChart
    Friend WithEvents BtnContextMenu As Infragistics.Win.Misc.UltraButton
    Friend WithEvents BtnDashboard As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ChkTurbo As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents BtnGetCompleteCurrentInventoryBalances As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ChkSelectMultipleSites As Infragistics.Win.UltraWinEditors.UltraCheckEditor
End Class
