Partial Class F_04_PO_Ack
    Inherits System.Windows.Forms.Form

    Friend WithEvents Btn_Refresh_Document_List As Infragistics.Win.Misc.UltraButton
    Friend WithEvents oDATE_FILTER_START As Infragistics.Win.UltraWinSchedule.UltraCalendarCombo
    Friend WithEvents Ds As ZENDEVIK.Ds
    Friend WithEvents DGV_PURCHASE_ORDERS As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents Btn_Prepare_PDF_Files As Infragistics.Win.Misc.UltraButton
    Friend WithEvents LabelCurrentlyDoing As System.Windows.Forms.Label
    Friend WithEvents LBL_DGV_PURCHASE_ORDERS_ROWS As System.Windows.Forms.Label
    Friend WithEvents TB_PDF_FOLDER_HYPERLINK As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents LabelHyperlink As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents CHK_GENERATE_EMAIL_WITH_ATTACHMENT As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents VENDORBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents PURCHASE_ORDERSBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents CHK_CANCELLED As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents CHK_CLOSED As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents CHK_FIRMED As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents CHK_RELEASED As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents VENDORBindingSource1 As System.Windows.Forms.BindingSource
    Friend WithEvents CMBO_VENDOR As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents InboxControlStyler1 As Infragistics.Win.AppStyling.Runtime.InboxControlStyler
    Friend WithEvents LblTitle As System.Windows.Forms.Label
    Friend WithEvents Btn_Exp_Excel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraSplitter1 As Infragistics.Win.Misc.UltraSplitter
    Friend WithEvents TopPanel As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents UltraPanel2 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents LBL_Number_of_Copies As System.Windows.Forms.Label
    Friend WithEvents TB_NUMBER_OF_COPIES As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents CHK_PRINT_HARD_COPIES As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents CHK_SELECT_ALL_FILTERED As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents LabelEmailSource As System.Windows.Forms.Label
    Friend WithEvents CHKB_RESET_GRID_LAYOUT As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents CHK_ALL_VENDORS As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents CHK_MERGE_PDF_FILES As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents CHK_CONSOLIDATE_EMAILS_BY_VENDOR As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Private WithEvents LineShape1 As Microsoft.VisualBasic.PowerPacks.LineShape
    Private WithEvents ShapeContainer2 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents LabelSite As System.Windows.Forms.Label
    Friend WithEvents CMBO_SITE As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents CHK_SUMMARY_BY_VENDOR As Infragistics.Win.UltraWinEditors.UltraCheckEditor
End Class
