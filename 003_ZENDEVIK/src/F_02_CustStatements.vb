' Declares the designer-side members of a Windows form: an Infragistics grid, buttons, check and
' text editors, a calendar combo and a site combo, plus a dataset with binding sources and table
' adapters. It also holds private fields for a report path, an Outlook account, an SSRS helper and
' two lists. The constructor runs InitializeComponent first, and Dispose releases the components
' container before the base form cleans up.
Imports TorsatraSsrsHelper
Imports ZENDEVIK.DocumentingFunctions
Imports ZENDEVIK.F_32_SequentiallyConnectedTables
Imports BMScommon
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Microsoft.Reporting
Imports Microsoft.Reporting.WinForms
Imports Microsoft.VisualBasic.PowerPacks
Imports Microsoft.Office.Interop


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class F_02_CustStatements
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers attach to these fields through Handles clauses, and assigning a new
    ''' control to a field moves those handlers to it.
    ''' </summary>
    Friend WithEvents Btn_Refresh_Document_List As Infragistics.Win.Misc.UltraButton
    Friend WithEvents oDATE_FILTER As Infragistics.Win.UltraWinSchedule.UltraCalendarCombo
    Friend WithEvents Ds As ZENDEVIK.Ds
    Friend WithEvents Btn_Prepare_PDF_Files As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Label1 As Label
    Friend WithEvents LabelCurrentlyDoing As Label
    Friend WithEvents LBL_TOT_ROWS_DGV As Label
    Friend WithEvents TB_PDF_FOLDER_HYPERLINK As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents LabelHyperlink As Label
    Friend WithEvents CHK_GENERATE_EMAIL_WITH_ATTACHMENT As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents DGV_CUST_STATEMENT As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents CHKB_RESET_GRID_LAYOUT As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents Aux_for_EmailsBindingSource As BindingSource
    Friend WithEvents Aux_for_EmailsTableAdapter As ZENDEVIK.DsTableAdapters.Aux_for_EmailsTableAdapter
    Friend WithEvents Label3 As Label
    Friend WithEvents CHK_SELECT_ALL_FILTERED As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraSplitter1 As Infragistics.Win.Misc.UltraSplitter
    Friend WithEvents UltraPanel1 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents TopPanel As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents Aux_for_Emails652TableAdapter As ZENDEVIK.DsTableAdapters.Aux_for_Emails652TableAdapter
    Friend WithEvents Label4 As Label
    Friend WithEvents CHK_PRINT_HARD_COPIES As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents LBL_Number_of_Copies As Label
    Friend WithEvents TB_NUMBER_OF_COPIES As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Btn_Exp_Excel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents InboxControlStyler1 As Infragistics.Win.AppStyling.Runtime.InboxControlStyler
    Friend WithEvents CUST_STATEMENTBindingSource As BindingSource
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents ChkKeepEmailsOpenForFinalVerification2 As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents CMBO_SITE As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents LabelSite As Label

    ''' <summary>
    ''' Dim at class level makes this field private to the form, and it stays Nothing until
    ''' something assigns it.
    ''' </summary>
    Dim oREPORT_PATH_AND_NAME As String

    ''''''''''''''' FOR EXCHANGE
    Dim accForSending As Outlook.Account = Nothing
    ' -------------------

    'FOR SSRS
    Private oTorsatraSsrsHelper As TorsatraSsrsHelper

    ' FOR THAT COMBO
    Private oCUST_STATEMENT_TIME_BUTCKETS As List(Of Integer)
    ''' <summary>
    ''' Both lists start as Nothing, so a list must be created before any item is added or read.
    ''' </summary>
    Private oCUST_STATEMENT_TIME_BUTCKETS_DESC As List(Of String)

    ''' <summary>
    ''' InitializeComponent has to run before any other code uses the WithEvents controls, because
    ''' those fields are Nothing until it creates them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base dispose still runs even if disposing the container
        ' throws.
        Try
            ' The container is disposed only on an explicit Dispose call, where disposing is True,
            ' and only if it was ever created. During finalization, managed components are left
            ' alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This call always runs, so the form's own handle and child controls are released
            ' whichever branch ran above.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
