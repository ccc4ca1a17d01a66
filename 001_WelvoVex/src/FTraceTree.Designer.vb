<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FTraceTree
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

    Friend WithEvents Btn_Build_Tree As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DsPartTracing As WelvoVex.DsPartTracing
    Friend WithEvents T_PART_TRACINGBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents T_PART_TRACINGTableAdapter As WelvoVex.DsPartTracingTableAdapters.T_PART_TRACINGTableAdapter
    Friend WithEvents T_TRACES_GENERATED_BY_WOBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents T_TRACES_GENERATED_BY_WOTableAdapter As WelvoVex.DsPartTracingTableAdapters.T_TRACES_GENERATED_BY_WOTableAdapter
    Friend WithEvents LBL_NOW_DOING As System.Windows.Forms.Label
    Friend WithEvents TB_PART As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Btn_TreetoTable As Infragistics.Win.Misc.UltraButton
    Friend WithEvents TB_PART1 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents TB_TRACE As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents TB_QTY As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents TB_PART_PROD_CODE As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents TB_DATE As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents TB_TRX_DESC As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents TB_ECN As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents TB_WO_STATUS As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TB_FIND_PART_IN_NODE As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Btn_Find_Text_in_Node As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents T_ECNBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents T_ECNTableAdapter As WelvoVex.DsPartTracingTableAdapters.T_ECNTableAdapter
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents InboxControlStyler1 As Infragistics.Win.AppStyling.Runtime.InboxControlStyler
    Friend WithEvents LabelTitulo As System.Windows.Forms.Label
    Friend WithEvents CMBO_DATABASES As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents UltraPanel1 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents UltraPanelDetailsBotton As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TRACES_FOR_PARTBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents TRACES_FOR_PARTTableAdapter As WelvoVex.DsPartTracingTableAdapters.TRACES_FOR_PARTTableAdapter
    Friend WithEvents TableAdapterManager As WelvoVex.DsPartTracingTableAdapters.TableAdapterManager
    Friend WithEvents CMBO_TRACE As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Btn_Expand_TREE As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Btn_Collapse_TREE As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Btn_Print_Tree As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraGridExcelExporter1 As Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter
    Friend WithEvents DGV_EXPORT_TREE As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents AUX_EXPORT_TREEBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents UltraTabControl1 As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraPanel3 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents UltraPanel4 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents LBL_TOT_TRACES_FOUND As System.Windows.Forms.Label
    Friend WithEvents Btn_FindTraces As Infragistics.Win.Misc.UltraButton
    Friend WithEvents OP_FORWARD_OR_BACKWARD As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents UltraTabPageControl4 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents PANEL_BCKW_FILTERS As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TB_DOC_ID_BACKWARD_TREE As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents PANEL_FORW_FILTERS As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents OP_DOC_TYPE_BACKWARD_TREE As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents LBL_LOT_LN As System.Windows.Forms.Label
    Friend WithEvents TB_LOT_OR_LINE_BACKWARD_TREE As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents BtnExportExcel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraGridFilterUIProvider1 As Infragistics.Win.SupportDialogs.FilterUIProvider.UltraGridFilterUIProvider
    Friend WithEvents CHK_DO_NOT_INDENT_NODE_TYPE As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents CHK_SHOW_COL_FORW_TREE As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UC_BackwardTree As Global.WelvoVex.UC_BackwardTree
    Friend WithEvents LBL_DGV_EXPORT_TREE_ROWS As Label
    Friend WithEvents BtnResizeColumns As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraFormattedLinkLabel1 As Infragistics.Win.FormattedLinkLabel.UltraFormattedLinkLabel
    Friend WithEvents BtnCreateDocPackage As Infragistics.Win.Misc.UltraButton
End Class
