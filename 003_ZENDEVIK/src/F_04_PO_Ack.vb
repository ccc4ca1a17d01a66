' Declares the designer half of a Windows Form with an Infragistics grid behind a BindingSource, a
' document-id box, a date-range check box with an end-date combo, labels and a button. The
' constructor only runs InitializeComponent, so every WithEvents control must exist before any
' handler uses it.
Imports Oracle.ManagedDataAccess.Client
Imports VelviDex.CommonRoutines
Imports Infragistics.Win.UltraWinGrid
Imports BMScommon.SharedRoutines
Imports BMScommon.FileExplorerType

Imports Microsoft.Reporting.WinForms
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class F_04_PO_Ack
    Inherits System.Windows.Forms.Form
    Implements IExecuteActionsOnSingleDoc

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents DGV_VENDOR_SUMMARY As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents VENDOR_SUMMARYBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents LblSortedBy As System.Windows.Forms.Label
    Friend WithEvents LblPOId As System.Windows.Forms.Label
    Friend WithEvents TB_DOC_ID As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents CHK_ENABLE_DATE_RANGE As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents oDATE_FILTER_END As Infragistics.Win.UltraWinSchedule.UltraCalendarCombo
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents LBL_DGV_VENDOR_SUMMARY_ROWS As System.Windows.Forms.Label
    Friend WithEvents BtnCreateAndCopyPDF As Infragistics.Win.Misc.UltraButton

    Private oREPORT_PATH_AND_NAME As String

    Private oTorsatraSsrsHelper As TorsatraSsrsHelper

    ''' <summary>
    ''' Starts as an empty string rather than Nothing, so string operations on it work before it is
    ''' assigned.
    ''' </summary>
    Dim oTimeStampString As String = ""
    Dim oUserCustomizableFields As UserCustomizableFields

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally ensures the base form is disposed even if disposing the component container
        ' throws.
        Try
            ' Skips the container when it was never created, or when called with disposing False.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
