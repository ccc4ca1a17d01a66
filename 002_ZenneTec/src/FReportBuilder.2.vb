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

    ''' <summary>
    ''' The toolbar dock areas and the toolbars manager are Private, unlike the Friend controls
    ''' around them, so only this class can reach them.
    ''' </summary>
    Private WithEvents _frmOutlookCRM1_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Private WithEvents ultraToolbarsManager1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Private WithEvents _frmOutlookCRM1_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Private WithEvents _frmOutlookCRM1_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Private WithEvents _frmOutlookCRM1_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea

    ''' <summary>
    ''' Both base account properties start as Nothing, not an empty string, until a value is
    ''' assigned. Code that reads them first has to handle Nothing.
    ''' </summary>
    Private Property oBaseAccId As String
    Private Property oBaseAccDesc As String
    ''' <summary>
    ''' Int16 holds only -32768 to 32767. Converting a larger Integer coordinate into these
    ''' properties overflows instead of being clipped.
    ''' </summary>
    Private Property Last_Click_ContextMenu_X As Int16
    Private Property Last_Click_ContextMenu_Y As Int16
End Class
