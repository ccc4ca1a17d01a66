' Declares the fields and lifetime code for a Windows Forms form built mostly from Infragistics
' grid, editor, tab, tree and panel controls. The public constructor calls InitializeComponent,
' which creates the controls held in the WithEvents fields. Dispose releases the designer's
' components container and then the base form. The private fields start as False, zero, empty
' strings or Nothing, and they are shared by the rest of the partial class.
Imports System.ComponentModel
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.UltraChart.Core.Primitives
Imports Infragistics.UltraChart.Core.Layers
Imports Infragistics.UltraChart.Data
Imports Infragistics.UltraChart.Resources.Appearance
Imports Infragistics.UltraChart.Shared
Imports Infragistics.UltraChart.Shared.Events
Imports Infragistics.UltraChart.Shared.Styles
Imports Infragistics.Win.Printing
Imports System.Drawing.Printing
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinTabControl
Imports System.Data.SqlClient
Imports BMSfinHelper
Imports TORSATRAFinHelperCommon
Imports BMScommon
Imports BravoBex
Imports TorroRo
Imports Infragistics.Win.UltraWinEditors.UltraComboEditor

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FFinBoard
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes MyBase.Dispose run even if disposing the components container
        ' throws, so the form's own resources are still released.
        Try
            ' disposing is False when the call comes from the finalizer, and managed objects must
            ' not be touched then; components stays Nothing when the form has no designer-created
            ' components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers declared with Handles clauses elsewhere in the partial class attach
    ''' to these controls, and assigning a new instance to a field moves those handlers to it.
    ''' </summary>
    Friend WithEvents CMBO_CURRENT_MONTH As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents REPORTBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents DsReports As DsReports
    Friend WithEvents REPORTS_PERMISSION_CTROLBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents CHK_SHOW_GRID_LINES As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents InboxControlStyler1 As Infragistics.Win.AppStyling.Runtime.InboxControlStyler
    Friend WithEvents Btn_Decrease_Dec_Places As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Btn_Increase_Dec_Places As Infragistics.Win.Misc.UltraButton
    Friend WithEvents OP_PERIODS As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents LBL_SHOW_ALL_COLS As System.Windows.Forms.Label
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents DGV_REPORTS_DEFINITIONS_HIDDEN As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents AppStylistRuntime1 As Infragistics.Win.AppStyling.Runtime.AppStylistRuntime
    Friend WithEvents UltraTabPageControl5 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents PanelDatabase As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents PanelCutOff As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents PanelDisplay As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents PanelBudget As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents PanelYearCurrEnity As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents LblEntityOrSites As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents CMBO_DATABASES As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents CHK_SHOW_VERTICAL_ANALYSIS As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents ExcelExporterFormattedTree As Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter
    Friend WithEvents CHK_SHOW_CONSOLIDATION As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents Btn_Refresh_CHART_INCOME_STMT As Infragistics.Win.Misc.UltraButton
    Friend WithEvents CHK_SHOW_PREV_YEAR As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents DropDownEntitiesSites As Infragistics.Win.Misc.UltraDropDownButton
    Friend WithEvents ControlContainerTreeEntitySites As Infragistics.Win.Misc.UltraPopupControlContainer
    Friend WithEvents TreeEntitySites As Infragistics.Win.UltraWinTree.UltraTree
    ''' <summary>
    ''' A BackgroundWorker runs DoWork on a thread-pool thread, so DoWork code must not touch form
    ''' controls directly; work started from the UI thread reports back on the UI thread through
    ''' ProgressChanged and RunWorkerCompleted.
    ''' </summary>
    Friend WithEvents Worker As System.ComponentModel.BackgroundWorker
    Friend WithEvents CHK_SHOW_CHARTS As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label

#Region " LOCAL VARIABLES "
    'LOCAL VARIABLES
    Private oDECIMAL_PLACES As Int16 = 0
    Private oTOT_NODES_COUNT As Integer = 0

    ''' <summary>
    ''' An auto-implemented private property with an initializer, so it reads False until something
    ''' sets it.
    ''' </summary>
    Private Property oAllControlsLoaded As Boolean = False
    Private oReadyForVisualConsolidation As Boolean = False
    Private oReadyForExcelConsolidation As Boolean = False
    Private oCONEXSTRING_SYSADM_FB_MAPPED_DB As String = ""

    Private oMappedEntityId As String = ""
    Private oMappedCurrencyId As String = ""
    Private oMappedVisualFriendlyName As String = ""
    Private oMappedExcelFriendlyName As String = ""

    ''' <summary>
    ''' Object fields such as this one and the two definitions below are Nothing until assigned, so
    ''' reading their members before then throws NullReferenceException.
    ''' </summary>
    Private oDbMappingDefenitionCollection As MappingDefenitionCollection

    Private oCurrentVisualMappingDefinition As MappingDefiniton
    Private oCurrentExcelMappingDefinition As MappingDefiniton

    'LOCAL CLASSES
    Private oFinBoardHelper As FinBoardHelper

    'VISUAL MODELS
    Private oVisualInfoAllApps As VisualInfoAllApps
    ''' <summary>
    ''' The list is Nothing until a New List is assigned.
    ''' </summary>
    Private SelectedSitesList As List(Of String)
    ''' <summary>
    ''' The field is Public, so code outside the form can read or replace it.
    ''' </summary>
    Public SelectedSitesStringForInClauseSqlFinBoard As String = ""

#End Region

    ''' <summary>
    ''' Any code that uses the control fields must run after InitializeComponent, because those
    ''' fields are Nothing before it.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
