' Sets up the finance board form across the WinForms Load and Shown events. Load creates fresh
' helper, site-list and mapping-definition objects, sets control defaults, formats the ratios grid
' and logs the report count. Shown then fills the database list from settings, raises the
' all-controls-loaded flag and calls Starting.
Imports BMScommon
Imports BravoBex.AppSettings
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinChart
Partial Public Class FFinBoard
  Inherits System.Windows.Forms.form

  Private WithEvents _frmOutlookCRM1_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
  Private WithEvents ultraToolbarsManager1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
  Private WithEvents _frmOutlookCRM1_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
  Private WithEvents _frmOutlookCRM1_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
  Private WithEvents _frmOutlookCRM1_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea

  Private WithEvents m_Progress As FProgress


  ''' <summary>
  ''' An exception at any setup step skips the remaining steps and is shown in a message box instead
  ''' of propagating, so the form still opens.
  ''' </summary>
  Private Sub FFinBoard_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    Try
      oVisualInfoAllApps = New VisualInfoAllApps
      oFinBoardHelper = New FinBoardHelper

      SelectedSitesList = New List(Of String)

      oDbMappingDefenitionCollection = New MappingDefenitionCollection
      oCurrentVisualMappingDefinition = New MappingDefiniton
      oCurrentExcelMappingDefinition = New MappingDefiniton

      ' The divisor defaults to 1 only when nothing is selected, so an existing value is kept.
      If IsNothing(CMBO_DIVISOR.Value) Then CMBO_DIVISOR.Value = 1
      CMBO_BUDGET.Enabled = CHK_SHOW_BUDGET.Checked

      Me.ControlBox = False
      MaximizeBox = False
      MinimizeBox = False

      Call TorroRo.InfraWinHelper.Format_DGV_and_Summaries_Common(Me.DGV_FINANCIAL_RATIOS_LIST, False)
      oChiv.TE("Opened FinBoard. Tot Rpts: " & oTorsatraFinancialReportList.ReportDefinitions.Count)
    Catch ex As Exception
      MsgBox("Error while initiating the FinBoard Module..." & vbCrLf & ex.Message, MsgBoxStyle.Information, "TORSATRA365")
    End Try
  End Sub

  Private Sub FFinBoard_Shown(sender As Object, e As EventArgs) Handles Me.Shown
    ' The items come from the comma-separated setting without trimming, but the selected text is
    ' the trimmed first item. For example, "Main, Archive" lists "Main" and " Archive" and selects
    ' "Main".
    CMBO_DATABASES.DataSource = AppSettings.MainAppSettings.SqlDatabaseNamesArray.Split(CChar(","))
    CMBO_DATABASES.Text = AppSettings.MainAppSettings.SqlDatabaseNamesArray.Split(CChar(","))(0).Trim
    ' The flag is raised only after the database list is filled, just before Starting runs.
    oAllControlsLoaded = True
    Starting()
  End Sub

End Class  'end of class FFinBoard 
