' Declares part of a Windows Forms form: its constructor, its disposal logic, the WithEvents
' fields for its controls and a small set of private state fields. The constructor calls
' InitializeComponent before anything else. Dispose releases the shared component container and
' then the base form. The private fields hold the form's state: a connection string, a helper
' object, a loaded flag, the chosen base account, the last context-menu click position and a
' drag-and-drop source control.
Imports ZenneTec.eBoard_BaseData
Imports BravoBex
Imports BravoBex.DataObjectsCs
Imports BravoBex.enu_BravoBex
Imports ZenneTec.mod_ZenneTecReporting
Imports Microsoft.Reporting.WinForms
Imports ZenneTec.eBoard_Audits

Imports System.IO.Compression

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinToolbars
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports ZenneTec.eBoard_Reporting
Imports Infragistics.Shared
Imports ZenneTec.eBoard_CashFlow
Imports Infragistics.Win.UltraWinEditors
Imports TorroRo
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinToolTip
Imports Infragistics.Win.Misc
Imports Infragistics.Documents.Excel
Imports Infragistics.Win.Printing
Imports System.Drawing.Printing.PrinterSettings
Imports Infragistics.Win.FormattedLinkLabel
Imports System.Security.Policy
Imports System.Security.Cryptography

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FReportBuilder
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent runs first, so any later code in the form sees whatever it sets up for
    ''' the control fields declared below.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes MyBase.Dispose run even when components.Dispose throws, so the
        ' form's own handle and resources are still released.
        Try
            ' Managed components are released only when disposing is True; on the finalizer path
            ' (False) they are left alone. The null check covers a form whose container was never
            ' created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base call always receives the same disposing flag, so the Form class follows the
            ' same explicit-versus-finalizer path.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are WithEvents, any Handles clauses bound to them attach when a control
    ''' is assigned and detach from the previous one when the field is reassigned.
    ''' </summary>
    Friend WithEvents MOVE_NODE_UP As ToolStripMenuItem
    Friend WithEvents MOVE_NODE_DOWN As ToolStripMenuItem
    Friend WithEvents DGV_HIDEN_ACC_GROUPS As UltraWinGrid.UltraGrid
    Friend WithEvents DsPermissions As DsPermissions
    Friend WithEvents REPORTS_PERMISSION_CTROLBindingSource As BindingSource
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TB_ACC_USED_IN_RPT_DETAILS As UltraWinEditors.UltraTextEditor
    Friend WithEvents TB_ACC_GROUPS_DETAILS As UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraPanel1 As UltraPanel
    Friend WithEvents UltraPanel2 As UltraPanel
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Btn_RemoveAuditFilters As UltraButton
    Friend WithEvents LBL_DGV_T_ACCOUNT As System.Windows.Forms.Label
    Friend WithEvents LBL_appStylistRuntime As System.Windows.Forms.Label
    Friend WithEvents InboxControlStyler1 As Infragistics.Win.AppStyling.Runtime.InboxControlStyler
    Friend WithEvents AppStylistRuntime1 As Infragistics.Win.AppStyling.Runtime.AppStylistRuntime
    Friend WithEvents UltraPanel5 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents UltraPanel4 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents UltraSplitter1 As Infragistics.Win.Misc.UltraSplitter
    Friend WithEvents Btn_Export_AccountGroups As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraGridFilterUIProvider1 As Infragistics.Win.SupportDialogs.FilterUIProvider.UltraGridFilterUIProvider
    Friend WithEvents LBLShowMenuReminder As System.Windows.Forms.Label
    Friend WithEvents PANEL_ACC_GROUPS_2 As UltraPanel
    ''' <summary>
    ''' The three trees share the MyTree type, so code that works with one of them can be reused for
    ''' the others.
    ''' </summary>
    Friend WithEvents TREE_CUSTOM As MyTree
    Friend WithEvents TREE_COA As MyTree
    Friend WithEvents TREE_AUX As MyTree
    Friend WithEvents EXPAND_SELECTED As ToolStripMenuItem
    Friend WithEvents COLLAPSE_SELECTED As ToolStripMenuItem
    Friend WithEvents ADD_EMPTY_LINE As ToolStripMenuItem
    Friend WithEvents UltraTabPageControl5 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents PanelDatabase As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents PanelNowDoing As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents LBL_CUSTOM_TREE_TYPE As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents LBL_NOW_DOING As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Btn_Expand As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Btn_Collapse_to_Root As Infragistics.Win.Misc.UltraButton
    Friend WithEvents BtnFlagAccountAsBasedAcc As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TB_BASE_ACC As Infragistics.Win.UltraWinEditors.UltraTextEditor
    ''' <summary>
    ''' This timer only raises Tick events while it is enabled; its field name is all that ties it
    ''' to the reminder label.
    ''' </summary>
    Friend WithEvents TimerHideMenuReminderLabel As System.Windows.Forms.Timer
    Friend WithEvents UltraStatusBar1 As Infragistics.Win.UltraWinStatusBar.UltraStatusBar
    Friend WithEvents UltraFormattedLinkLabel1 As Infragistics.Win.FormattedLinkLabel.UltraFormattedLinkLabel

#Region "properties"
    ''' <summary>
    ''' There is no initializer, so this stays Nothing until something assigns it.
    ''' </summary>
    Private oCONEXSTRING_SYSADM_RB As String
    Public oFinBoardHelper As FinBoardHelper
    ''' <summary>
    ''' Starts False on every new instance of the form.
    ''' </summary>
    Private oFormLoaded As Boolean = False

    ''' <summary>
    ''' This and the description below start as empty strings rather than Nothing, so comparisons
    ''' and concatenations need no null check.
    ''' </summary>
    Private Property oBaseAccId As String = ""
    Private Property oBaseAccDesc As String = ""

    ''' <summary>
    ''' utile pour stocker les coordonnees ou la commande du user inrbox controle styles
    ''' a ete lancee
    ''' </summary>
    ''' <remarks></remarks>
    Private Property Last_Click_ContextMenu_X As Short = 0
    ''' <summary>
    ''' Short holds only -32768 to 32767. Assigning a larger Integer coordinate to either property
    ''' raises an OverflowException.
    ''' </summary>
    Private Property Last_Click_ContextMenu_Y As Short = 0
    ''' <summary>
    ''' There is no initializer, so this is Nothing until a control is assigned.
    ''' </summary>
    Private _SourceControlForDrapAndDrop As System.Windows.Forms.Control

#End Region
End Class
