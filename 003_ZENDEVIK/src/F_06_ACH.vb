' Designer-generated half of a Windows Form that declares its controls as WithEvents fields,
' including two Infragistics grids, three action buttons, two calendar combos, an option set and a
' combo editor, along with four binding sources and a typed dataset. The constructor must call
' InitializeComponent first so these fields are populated before any other code uses them. Dispose
' releases the components container before handing off to the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class F_06_ACH
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handler methods attach with Handles clauses, and Friend exposes each control
    ''' to other code in the same assembly.
    ''' </summary>
    Friend WithEvents UltraPanel1 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents Btn_Exp_Excel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents LblTitle As Label
    Friend WithEvents BtnCreateACHFile As Infragistics.Win.Misc.UltraButton
    Friend WithEvents BtnRefreshChecks As Infragistics.Win.Misc.UltraButton
    Friend WithEvents DGV_CASH_DISBURSEMENT As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents CASH_DISBURSEMENTBindingSource As BindingSource
    ''' <summary>
    ''' The field and its type share the name DsACH; inside this class, an unqualified DsACH used in
    ''' an expression refers to the field.
    ''' </summary>
    Friend WithEvents DsACH As DsACH
    Friend WithEvents DT_ChequeDate As Infragistics.Win.UltraWinSchedule.UltraCalendarCombo
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents DGV_ACH As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents TORSATRA_ACHBindingSource As BindingSource
    Friend WithEvents Btn_Exp_Excel_ACH As Infragistics.Win.Misc.UltraButton
    Friend WithEvents TBAchFileLink As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents LabelHyperlink As Label
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents CHK_SELECT_ALL_FILTERED As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents LBL_TOT_ROWS_DGV As Label
    Friend WithEvents LBL_SHOWACH_GRID As Label
    Friend WithEvents CHKB_RESET_GRID_LAYOUT As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents Label5 As Label
    Friend WithEvents DT_SettlementDate As Infragistics.Win.UltraWinSchedule.UltraCalendarCombo
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents UltraGridFilterUIProvider1 As Infragistics.Win.SupportDialogs.FilterUIProvider.UltraGridFilterUIProvider
    Friend WithEvents AppStylistRuntime1 As Infragistics.Win.AppStyling.Runtime.AppStylistRuntime
    Friend WithEvents InboxControlStyler1 As Infragistics.Win.AppStyling.Runtime.InboxControlStyler
    Friend WithEvents OP_ACHClassCode As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents CmboAchIatEftAccount As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents TORSATRA_IATBindingSource As BindingSource
    Friend WithEvents TORSATRA_EFT80BindingSource As BindingSource
    Friend WithEvents TORSATRA_EFT1464BindingSource As BindingSource

    ''' <summary>
    ''' Both message fields start as an empty string rather than Nothing, so string operations on
    ''' them do not need a null check.
    ''' </summary>
    Private oMSG As String = ""
    Private oLOG_MSG As String = ""
    ''' <summary>
    ''' Because it is ReadOnly and the constructor never assigns it, this field keeps its
    ''' initializer value for the life of the form.
    ''' </summary>
    Private ReadOnly oTORSATRA_PREFIX_FLAG As String = "..."
    Private oReadyToRun As Boolean = True

    Public Sub New()
        InitializeComponent()
    End Sub

    'Component overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block ensures the base form is still disposed even if releasing the
        ' components throws.
        Try
            ' When disposing is False, the call comes from finalization and other managed objects
            ' must not be touched; components can also be Nothing.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
