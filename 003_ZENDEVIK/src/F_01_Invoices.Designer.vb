Imports System.Deployment.Application
Imports System.Data.SqlClient
Imports ZENDEVIK.DsTableAdapters
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class F_01_Invoices
    Inherits System.Windows.Forms.Form
    Implements IExecuteActionsOnSingleDoc

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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

    Friend WithEvents Btn_Refresh_Document_List As Infragistics.Win.Misc.UltraButton
    Friend WithEvents oDATE_FILTER As Infragistics.Win.UltraWinSchedule.UltraCalendarCombo
    Friend WithEvents Ds As ZENDEVIK.Ds
    Friend WithEvents RECEIVABLEBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents TableAdapterManager As ZENDEVIK.DsTableAdapters.TableAdapterManager
    Friend WithEvents Btn_Prepare_PDF_Files As Infragistics.Win.Misc.UltraButton
    Friend WithEvents LabelCurrentlyDoing As System.Windows.Forms.Label
    Friend WithEvents LBL_TOT_ROWS_DGV As System.Windows.Forms.Label
    Friend WithEvents TB_PDF_FOLDER_HYPERLINK As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents LabelHyperlink As System.Windows.Forms.Label
    Friend WithEvents CHK_GENERATE_EMAIL_WITH_ATTACHMENT As Infragistics.Win.UltraWinEditors.UltraCheckEditor

    Friend WithEvents ReportViewer1 As Microsoft.Reporting.WinForms.ReportViewer
    Friend WithEvents DGV_RECEIVABLE As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents CHKB_RESET_GRID_LAYOUT As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents Aux_for_EmailsBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents Aux_for_EmailsTableAdapter As ZENDEVIK.DsTableAdapters.Aux_for_EmailsTableAdapter
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CHK_SELECT_ALL_FILTERED As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraSplitter1 As Infragistics.Win.Misc.UltraSplitter
    Friend WithEvents UltraPanel1 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents TopPanel As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents Aux_for_Emails652TableAdapter As ZENDEVIK.DsTableAdapters.Aux_for_Emails652TableAdapter
    Friend WithEvents CHK_HIDE_CREDIT_MEMOS As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CHK_PRINT_HARD_COPIES As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents LBL_Number_of_Copies As System.Windows.Forms.Label
    Friend WithEvents TB_NUMBER_OF_COPIES As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents PACKLISTS_FOR_REFERTableAdapter As ZENDEVIK.DsTableAdapters.PACKLISTS_FOR_REFERTableAdapter
    Friend WithEvents Btn_Exp_Excel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents InboxControlStyler1 As Infragistics.Win.AppStyling.Runtime.InboxControlStyler
    Friend WithEvents LBL_appStylistRuntime As System.Windows.Forms.Label
    Friend WithEvents AppStylistRuntime1 As Infragistics.Win.AppStyling.Runtime.AppStylistRuntime
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TB_INVOICE_ID As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents CHK_MERGE_PDF_FILES As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents CUST_ORDER_FOR_REFERTableAdapter As ZENDEVIK.DsTableAdapters.CUST_ORDER_FOR_REFERTableAdapter
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents CMBO_SITE As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents LabelSite As System.Windows.Forms.Label
    Friend WithEvents LblSortedBy As System.Windows.Forms.Label
    Friend WithEvents ChkKeepEmailsOpenForFinalVerification As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents ChkDateRangeInv As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents BtnCreateAndCopyPDF As Infragistics.Win.Misc.UltraButton

    Private oREPORT_PATH_AND_NAME As String
    Private oTorsatraSsrsHelper As TorsatraSsrsHelper
End Class
