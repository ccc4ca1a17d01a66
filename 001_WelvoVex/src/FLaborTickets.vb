' Declares the controls and a few state fields of a Windows Forms window built from Infragistics
' buttons, check, text and combo editors, tab pages and a filter provider, plus standard labels, a
' DataGridView, BindingSources and a typed table adapter. The constructor runs
' InitializeComponent, which in the designer pattern creates these controls and adds non-control
' components to the components container. Dispose releases that container before the base form
' cleans up. The remaining fields start as an empty DataTable, an empty string, Nothing and zero,
' so code using them must assign them first or handle those defaults.
Imports WelvoVex.DsLaborTicketsTableAdapters
Imports System.Drawing
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win
Imports Infragistics


Imports Microsoft.Win32

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FLaborTickets
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base form is still disposed even if disposing the container
        ' throws.
        Try
            ' When disposing is False the call comes from the finalizer, where other managed
            ' objects must not be touched. The container stays Nothing if the form never created
            ' one.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base call releases the window handle and disposes the child controls.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handler methods attach to these controls through Handles clauses. Friend
    ''' makes them reachable from other code in the same assembly.
    ''' </summary>
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Btn_Excel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Btn_PDF As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Label7 As System.Windows.Forms.Label
    ''' <summary>
    ''' BindingSource components sit between a data source and the controls bound to it, tracking
    ''' the current row for them.
    ''' </summary>
    Friend WithEvents EFF_BY_DPT_BY_EMPLBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents CHK_BY_EMPL As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents Btn_export_SmallGrid As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraTabPageControl6 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Btn_Excel2 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Btn_PDF2 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents INDIRECT_ANALYSISDataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents INDIRECT_ANALYSISBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents UltraGridFilterUIProvider1 As Infragistics.Win.SupportDialogs.FilterUIProvider.UltraGridFilterUIProvider
    Friend WithEvents CHK_BY_EMPL_IND_ANAL As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    ''' <summary>
    ''' These typed columns belong to INDIRECT_ANALYSISDataGridView and are created in
    ''' InitializeComponent.
    ''' </summary>
    Friend WithEvents DepartmentDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IndirectDescDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EmployeeDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TotHoursWorkedDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents UltraPanel1 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents Btn_Expand As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Btn_Collapse As Infragistics.Win.Misc.UltraButton
    Friend WithEvents CHK_IGNORE_DATES As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents lblWorkOrder As System.Windows.Forms.Label
    Friend WithEvents TB_WO As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents BtnChatIt As Infragistics.Win.Misc.UltraButton
    Friend WithEvents OP_CHART_IT As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents BtnClearFilters As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraTabPageControl7 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents EMPLOYEEBindingSource As System.Windows.Forms.BindingSource
    ''' <summary>
    ''' In the typed DataSet pattern, a TableAdapter runs the queries that fill the matching
    ''' DataTable.
    ''' </summary>
    Friend WithEvents EMPLOYEETableAdapter As WelvoVex.DsLaborTicketsTableAdapters.EMPLOYEETableAdapter
    Friend WithEvents lblEmployee As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents buttonExcelEmployeeReport As Infragistics.Win.Misc.UltraButton
    Friend WithEvents buttonPDFEmployeeReport As Infragistics.Win.Misc.UltraButton
    Friend WithEvents comboEmployee As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents CMBO_DATABASES As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents LabelTitulo As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents LblSite As System.Windows.Forms.Label
    Friend WithEvents CMBO_SITE As Infragistics.Win.UltraWinEditors.UltraComboEditor

    ''' <summary>
    ''' Dim at class level is Private. The table is created with the form and has no columns or rows
    ''' until code adds them.
    ''' </summary>
    Dim oTempGroupbyTable As New DataTable


    ''' <summary>
    ''' Starts as an empty string rather than Nothing, so string operations on it do not throw
    ''' before it is assigned.
    ''' </summary>
    Private oCSTRING_SYSADM_LT As String = ""
    ''' <summary>
    ''' Stays Nothing until code assigns it, so members must not be called on it before then.
    ''' </summary>
    Private oBDI_VisualInfoAllApps As BMScommon.VisualInfoAllApps

    ''' <summary>
    ''' New Integer gives the default value 0.
    ''' </summary>
    Private oDB_VERSION As New Integer

    ''' <summary>
    ''' InitializeComponent must run before any other code touches the WithEvents fields, because
    ''' they stay Nothing until it assigns them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

#Region "INITIALIZE FORM DATA"


#End Region


End Class
