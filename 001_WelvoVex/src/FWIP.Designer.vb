<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FWIP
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

    Friend WithEvents DsWIP As WelvoVex.DsWIP
    Friend WithEvents WIP_CALCBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents DGV_WIP As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents Btn_export_to_excel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Btn_Refresh As Infragistics.Win.Misc.UltraButton
    Friend WithEvents CMBO_DATABASES As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents LabelTitulo As System.Windows.Forms.Label
    Friend WithEvents DT_PICKER As Infragistics.Win.UltraWinSchedule.UltraCalendarCombo
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LBL_ROWS As System.Windows.Forms.Label
    Friend WithEvents BGW_CALC_WIP As System.ComponentModel.BackgroundWorker
    Friend WithEvents UltraPanel1 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents UltraPanel2 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents CMBO_POSTING_DATES As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents CHK_RECONCILE_WITH_WIP_BAL As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents Label3 As Label
    Friend WithEvents DsInventory As DsInventory
    Friend WithEvents TAB_CONTROL As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents LalDifference As Label
    Friend WithEvents Lbl_Difference As Label
    Friend WithEvents Lbl_Tot_WIP_balance As Label
    Friend WithEvents LabWIPBalSysCur As Label
    Friend WithEvents Lbl_Tot_WIP As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Btn_Refresh_WIP_Evol As Infragistics.Win.Misc.UltraButton
    Friend WithEvents DGV_WIP_EVOLUTION As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents WIP_EVOLBindingSource As BindingSource
    Friend WithEvents ElementHost1 As System.Windows.Forms.Integration.ElementHost
    Friend UC_Chart1 As UC_Chart
    Friend WithEvents Label1 As Label
    Friend WithEvents TB_WO As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents CHK_OPEN_ORDERS_ONLY As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents BtnChatIt As Infragistics.Win.Misc.UltraButton
    Friend WithEvents LBL_EnhancementReq As Label
    Friend WithEvents BtnQuickPrintDGV_WIP As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraTabPageControl4 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents BtnQuickPrintDGV_INV_BALANCE_BY_GL As Infragistics.Win.Misc.UltraButton
    Friend WithEvents DGV_WIP_BALANCE_BY_GL As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents WIP_BALANCE_BY_GLBindingSource As BindingSource
    Friend WithEvents UltraGridFilterUIProvider1 As Infragistics.Win.SupportDialogs.FilterUIProvider.UltraGridFilterUIProvider
    Friend WithEvents BtnResetGridLayout As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents InboxControlStyler1 As Infragistics.Win.AppStyling.Runtime.InboxControlStyler
    Friend WithEvents UltraPanel3 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents UltraPanel4 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents UltraPanel5 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents UltraPanel6 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents LBL_VERSION As Label
    Friend WithEvents ChkShowSplitInfo As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents BtnShowDiagramSelectedWO As Infragistics.Win.Misc.UltraButton
    Friend WithEvents LblSite As Label
    Friend WithEvents CMBO_SITE As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents Label4 As Label
    Friend WithEvents PA_SAVE_LAYOUTS As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents Btn_Load_Layout As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Btn_Save_Layout As Infragistics.Win.Misc.UltraButton
    Friend WithEvents CHK_TEMP_DISABLE_LOGIC_EXT As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents CHK_GET_CO_INFO As Infragistics.Win.UltraWinEditors.UltraCheckEditor

    Private oTimerStart As Date
    Private oMAXDATE As Date

    Private oBDI_VisualInfoAllApps As BMScommon.VisualInfoAllApps

End Class
