' Declares the designer-generated half of a user control: its child controls, a Dispose override
' that releases the designer's component container, and private fields for a helper, a chart and
' some flags and coordinates. The controls are declared WithEvents, so any Handles clause in the
' class binds to them once InitializeComponent assigns them.
Imports TORSATRAFinHelperCommon
Imports BravoBex
Imports Infragistics.Documents.Excel
Imports Microsoft.Reporting.WinForms
Imports System.Deployment.Application
Imports System.Deployment
Imports System.Windows.Forms.Integration
Imports TorroRo
Imports Infragistics.Win.UltraChart.Core.Primitives
Imports Infragistics.Win.UltraChart.Shared.Events
Imports InfragisticsWPF4.Controls.Charts.Primitives

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class UC_CustomTree
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' InitializeComponent must run first, because the WithEvents fields below stay Nothing until
    ''' it creates and assigns them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' When disposing is False, as on the finalizer path, managed components are left
            ' alone; components is Nothing if the designer added no container-owned component.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base control still releases its resources even if disposing
            ' the container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Btn_Collapse_to_Root As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Btn_Expand As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents CHC_HIDE_LOWER_LEVEL_DETAILS As System.Windows.Forms.CheckBox
    Friend WithEvents LBL_REPORT_INFO As System.Windows.Forms.Label


    Friend WithEvents TbFind As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents BtnFindText As Infragistics.Win.Misc.UltraButton
    Friend WithEvents BtnClearHighlight As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CopyValue As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EXPAND_SELECTED As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents COLLAPSE_SELECTED As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CUSTOM_TREE As ZenneTec.MyTree
    Friend WithEvents OpenInVisual As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UltraSplitter1 As Infragistics.Win.Misc.UltraSplitter
    Friend WithEvents PanelChart As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents BtnResetLayout As Infragistics.Win.Misc.UltraButton

    Private oFinBoardHelper As FinBoardHelper


#Region "B. Declarations"


    Private BackgroundColorCaptured As Boolean = False

    ''' <summary>
    ''' Held as Short, so assigning an Integer coordinate outside -32768 to 32767 overflows.
    ''' </summary>
    Private Last_Click_ContextMenu_X As Short = 0
    Private Last_Click_ContextMenu_Y As Short = 0

    ''' <summary>
    ''' Starts False, while MyChart stays Nothing until something assigns it.
    ''' </summary>
    Private ChartAlreadyExist As Boolean = False
    Private MyChart As BravoBex.FancyCharts.FinBoardCharts.FinBoardDataChart
#End Region

End Class
