' Partial designer-side part of a Windows Forms dialog: it declares the grid, spreadsheet, combo,
' text and button controls and the form-level state for a start/end date range, a package id and
' accrual account figures. The constructor clears the FormLoaded flag and then builds the controls
' through InitializeComponent, and Dispose releases the designer's component container before the
' base form cleans up.
Imports System.ComponentModel
Imports System.Windows.Forms.Integration
Imports BMScommon
Imports BMScommon.Models.PoAccrual
Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinGrid

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class FPOAccrual2
    Inherits System.Windows.Forms.Form

#Region "Fields"
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend UC_SqlEditor1 As BravoBex.XamControls.UC_SqlEditor
    Friend UC_TextEditorExplanation As UC_TextEditor
    Friend UC_TextEditorInternalNotes As UC_TextEditor
    Friend UC_TextEditorExplanationExecution As UC_TextEditor
    Friend WithEvents UltraSpreadsheetPoAccrualImport As Infragistics.Win.UltraWinSpreadsheet.UltraSpreadsheet
    Friend WithEvents UltraTabPageControl5 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents PanelSummaryTop As UltraPanel
    Friend WithEvents DGV_RESULTS_SUMMARY As UltraGrid
    Friend WithEvents PO_ACCRUAL_FROM_VISUALBindingSource As BindingSource
    Friend WithEvents DsPoAccrual As ElmeLia.DsPoAccrual
    Friend WithEvents BtnExportSteps As UltraButton
    ''' <summary>
    ''' Declared WithEvents, so its DoWork and completion handlers can be wired by Handles clauses
    ''' on this form.
    ''' </summary>
    Friend WithEvents Worker As System.ComponentModel.BackgroundWorker
    Friend WithEvents CMBO_START_DATE As UltraWinGrid.UltraCombo
    Friend WithEvents CMBO_END_DATE As UltraWinGrid.UltraCombo
    Friend WithEvents UltraLabel5 As UltraLabel
    Friend WithEvents UltraLabel3 As UltraLabel
    Friend WithEvents TbPoAccrualAccBalanceEndingPeriod As UltraWinEditors.UltraTextEditor
    Friend WithEvents TbDifference As UltraWinEditors.UltraTextEditor
    Friend WithEvents TbSubLedgerTotalAmnt As UltraWinEditors.UltraTextEditor
    Friend WithEvents TbUnaccounted As UltraWinEditors.UltraTextEditor
    Friend WithEvents TbTotSteps As UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel7 As UltraLabel
    Friend WithEvents UltraLabel6 As UltraLabel
    Friend WithEvents PanelExcelTop As UltraPanel
    Friend WithEvents OP_ExcelTable As UltraWinEditors.UltraOptionSet
    Friend WithEvents ChkAllowRunningDoNotDeploy As UltraWinEditors.UltraCheckEditor
    Friend WithEvents LblPoAccrualPackageSummaryExecution As Label

    ''' <summary>
    ''' Start and end of the selected date range; these are default Date values until assigned.
    ''' </summary>
    Dim oStartDate As Date
    Dim oEndDate As Date
    Dim LastPackageIdFromFile As Integer

    ''' <summary>
    ''' Starts False, so nothing counts as available until the flag is explicitly set.
    ''' </summary>
    Dim oNewPOAccrualPkgAvailable As Boolean = False

    Dim oPoAccrualAccount As String = ""
    Dim oPoAccrualAccountDesc As String = ""
    ''' <summary>
    ''' Both Decimal totals start at 0 so they have a defined value before any balance or query
    ''' amounts are loaded.
    ''' </summary>
    Dim oPoAccrualAccBalanceEndingPeriod As Decimal = 0
    Dim oTotalAmountFromQueries As Decimal = 0
#End Region

#Region "Constructors"
    Public Sub New()
        ' Cleared before InitializeComponent so the flag is already False while the designer code
        ' creates and configures the controls.
        Me.FormLoaded = False
        InitializeComponent()

    End Sub
#End Region

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even if disposing the component container throws.
        Try
            ' The container may be Nothing if no designer components were created, and it is only
            ' released on an explicit dispose, not during finalization.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
