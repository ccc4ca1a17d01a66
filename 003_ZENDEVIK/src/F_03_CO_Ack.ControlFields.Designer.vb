<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class F_03_CO_Ack
    Inherits System.Windows.Forms.Form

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
    Friend WithEvents Ds As Ds
    Friend WithEvents TableAdapterManager As DsTableAdapters.TableAdapterManager
    Friend WithEvents DGV_CUSTOMER_ORDERS As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents Btn_Prepare_PDF_Files As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LabelCurrentlyDoing As System.Windows.Forms.Label
    Friend WithEvents LBL_TOT_ROWS_DGV As System.Windows.Forms.Label
    Friend WithEvents TB_PDF_FOLDER_HYPERLINK As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents LabelHyperlink As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents CHK_GENERATE_EMAIL_WITH_ATTACHMENT As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents CHK_CLOSED_CANCELLED As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents CHK_ON_HOLD As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents CHK_FIRMED As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents CHK_RELEASED As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents CMBO_CUSTOMER As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents CUSTOMERBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents CUSTOMER_ORDERSBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents CHKB_RESET_GRID_LAYOUT As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents Aux_for_EmailsTableAdapter As DsTableAdapters.Aux_for_EmailsTableAdapter
    Friend WithEvents Aux_for_Emails652TableAdapter As DsTableAdapters.Aux_for_Emails652TableAdapter
    Friend WithEvents Label4 As Label
    Friend WithEvents CHK_ALL_CUSTOMERS As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents Btn_Exp_Excel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents CHK_SELECT_ALL_FILTERED As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents LBL_Number_of_Copies As Label
    Friend WithEvents TB_NUMBER_OF_COPIES As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents CHK_PRINT_HARD_COPIES As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents TopPanel As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents UltraPanel2 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents UltraSplitter1 As Infragistics.Win.Misc.UltraSplitter
    Friend WithEvents Label5 As Label
    Friend WithEvents InboxControlStyler1 As Infragistics.Win.AppStyling.Runtime.InboxControlStyler
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents CHK_MERGE_PDF_FILES As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents PictureBox1 As PictureBox
    Private WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Private WithEvents LineShape1 As Microsoft.VisualBasic.PowerPacks.LineShape
    Private WithEvents ReportViewer1 As Microsoft.Reporting.WinForms.ReportViewer
    Friend WithEvents CMBO_SITE As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents LabelSite As Label
End Class
