' Holds the toolbar fields of the report builder form: a toolbars manager and one dock area for
' each window edge. All are declared WithEvents, so Handles clauses elsewhere in the partial class
' can bind their events.
Imports System.Windows
Imports Infragistics.Win.UltraWinExplorerBar
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win
Imports BMSCommonTasks
Imports Microsoft.Office.Interop
Imports ICSharpCode.SharpZipLib.Zip
Imports Infragistics.Win.UltraWinDataSource
Imports BMScommon.Common
Imports BMSCommonStudio
Imports BMSFinHelperCs

Partial Public Class FReportBuilder
    Inherits System.Windows.Forms.Form

    Private WithEvents _frmOutlookCRM1_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    ''' <summary>
    ''' Because this field is WithEvents, its Handles bindings attach only when it is assigned, and
    ''' they move to any new object assigned later.
    ''' </summary>
    Private WithEvents ultraToolbarsManager1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Private WithEvents _frmOutlookCRM1_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Private WithEvents _frmOutlookCRM1_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Private WithEvents _frmOutlookCRM1_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
End Class
