Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTabControl

Partial Class FPOAccrual2
    Inherits System.Windows.Forms.Form

    Friend WithEvents UltraTabSharedControlsPage1 As UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As UltraTabPageControl
    Friend WithEvents DGV_RULES_DEFINITIONS As UltraWinGrid.UltraGrid
    Friend WithEvents PanelRulesDefinitionsTopLabels As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents UltraTabPageControl2 As UltraTabPageControl
    Friend WithEvents UltraSplitterRulesDefinitionVertical As Infragistics.Win.Misc.UltraSplitter
    Friend WithEvents BtnSaveRules As Infragistics.Win.Misc.UltraButton
    Friend WithEvents BtnAddNewRule As Infragistics.Win.Misc.UltraButton
    Friend WithEvents POAccrualProcessorBindingSource As BindingSource
    Friend WithEvents LblPoAccrualPackageSummary As Label
    Friend WithEvents DGV_RULES_EXECUTION As UltraWinGrid.UltraGrid
    Friend WithEvents PanelResultsTopWithLabels As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents DGV_RESULTS As UltraWinGrid.UltraGrid
    Friend WithEvents SplitterResultHorizontal As Infragistics.Win.Misc.UltraSplitter
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents UltraSplitter2 As Infragistics.Win.Misc.UltraSplitter
    Friend WithEvents BtnLoadFromFile As Infragistics.Win.Misc.UltraButton
    Friend WithEvents BtnRefreshFromClould As Infragistics.Win.Misc.UltraButton
    Friend WithEvents FPOAccrual2_Fill_Panel As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents UltraTabPageControl3 As UltraTabPageControl
    Friend WithEvents PanelDates As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents LBL_DATE_START As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents PanelDatabase As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents InboxControlStyler1 As Infragistics.Win.AppStyling.Runtime.InboxControlStyler
    Friend WithEvents UltraToolTipManager1 As UltraWinToolTip.UltraToolTipManager
    Private WithEvents ultraToolbarsManagerPoAccrual As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _FPOAccrual2_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _FPOAccrual2_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _FPOAccrual2_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _FPOAccrual2_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents CMBO_DATABASES As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents PanelExcutionRulesAndExplanation As Infragistics.Win.Misc.UltraPanel
    Public WithEvents MainTabControl As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraSplitterVerticalTopSmallExecution As Infragistics.Win.Misc.UltraSplitter
    Friend WithEvents ElementHostQuery As Integration.ElementHost
    Friend WithEvents ElementHostExplanation As Integration.ElementHost
    Friend WithEvents PanelStepsGridsAndPackageComments As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents TbPackageComments As Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor
    Friend WithEvents ElementHostInernalNotes As Integration.ElementHost
    Friend WithEvents Label4 As Label
    Friend WithEvents TbPackageId As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents ElementHostExplanationExecution As Integration.ElementHost
    Friend WithEvents LBL_NOW_DOING As Label
    Friend WithEvents LblSite As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents CMBO_SITE As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents LblPoAccrualSummary As Label
    Friend WithEvents PanelSummary As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents TbHelpReminder As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraTabPageControl4 As UltraTabPageControl
End Class
