Partial Class FFinBoard
    Inherits System.Windows.Forms.Form


    Friend WithEvents DsAccountBalances As DsAccountBalances
    Friend WithEvents TAB_CONTROL As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents LBL_NOW_DOING As System.Windows.Forms.Label
    Friend WithEvents FAccountMap_Fill_Panel As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents UltraTabPageControl4 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents CMBO_YEAR As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents CMBO_CURRENCY As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents CMBO_ENTITY As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents TEMP_FOR_CHART_INCOME_STMTBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents TEMP_FOR_CHART_BAL_SHEETBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents DGV_TEMP_FOR_CHART_BAL_SHEET As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents DGV_TEMP_FOR_CHART_IS As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents DsCombos As DsCombos
    Friend WithEvents T_COMBO_ENTITYBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents T_COMBO_YEARBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents T_COMBO_CURRENCYBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents DsAccounts As DsAccounts
    Friend WithEvents ACCOUNTBindingSource1 As System.Windows.Forms.BindingSource
    Friend WithEvents CMBO_DIVISOR As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents UltraTabPageControl6 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents Btn_Formula_Assistant As Infragistics.Win.Misc.UltraButton
    Friend WithEvents TB_FINANCIAL_RATIO_DESCRIPTION As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents FINANCIAL_FORMULASBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents DsFormulas As DsFormulas
    Friend WithEvents TB_FORMULA As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents CMBO_DEC_PLACES As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents CMBO_DATA_TYPE As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents Btn_Save_Formulas As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Btn_Delete_Field As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Btn_Add_Formula As Infragistics.Win.Misc.UltraButton
    Friend WithEvents DGV_FINANCIAL_RATIOS_LIST As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents UltraCalcManagerFinancialRatios As Infragistics.Win.UltraWinCalcManager.UltraCalcManager
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents TB_AUX_PLACEHOLDER_FOR_FORMULA As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraTabPageControl7 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents LIST_VIEW_FINANCIAL_RATIOS As Infragistics.Win.UltraWinListView.UltraListView
    Friend WithEvents Btn_ExportFormulaToExcel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Btn_ReevaluateRatios As Infragistics.Win.Misc.UltraButton
    Friend WithEvents DsCharts As DsCharts
    Friend WithEvents AUX_CHART_RATIOSBindingSource As System.Windows.Forms.BindingSource
    Private WithEvents CHART_RATIOS1 As Infragistics.Win.UltraWinChart.UltraChart
    Friend WithEvents CHK_SHOW_BUDGET As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents BUDGET_TYPE_CODESBindingSource As BindingSource
    Friend WithEvents CMBO_BUDGET As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents ACCOUNT_BUDGETBindingSource As BindingSource
    Friend WithEvents CHK_ACC_WITH_ACTIVITY_ONLY As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraProgressBar1 As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
End Class
