Imports System.Data.SqlClient
Imports System.Runtime.CompilerServices
Imports System.Runtime.Remoting.Metadata.W3cXsd2001
Imports System.Windows.Forms.Design
Imports WelvoVex.FInventoryBackdated.ClassInvBalByGL
Imports BravoBex
Imports Infragistics.Win
Imports Infragistics.Win.AppStyling
Imports Infragistics.Win.AppStyling.Runtime
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinSpreadsheet.Design
Imports Infragistics.Win.UltraWinToolbars
Imports Microsoft.Reporting.Design

Partial Public Class FInventoryBackdated

    Private MAXDATE As DateTime

    ''' <summary>
    ''' Starts at 1, not 0, so dividing by it before it is set leaves the value unchanged.
    ''' </summary>
    Private oDIVISOR_FOR_GAUGE_VALUE As Decimal = 1
    Private oDATABASE_INV_GREEN_MAX As Decimal
    Private oDATABASE_INV_YELLOW_MAX As Decimal
    Private oDATABASE_INV_RED_MAX As Decimal

    Private oPRIVATE_CSTRING_SYSADM As String = ""
    Private oPRIVATE_COSTING_METHOD As String = "A"
    Private oDB_VERSION As Integer = 0
    Private oATTEMPT_NUMBER As Integer = 0

    Private ALL_CONTROLS_LOADED As Boolean = False

    Private oRECONCILE_WITH_INV_BAL As Boolean = False

    Private oBDI_VisualInfoAllApps As BMScommon.VisualInfoAllApps

    Dim oTimerStart As DateTime
    Dim oControlsLoaded As Boolean = False

    ''' <summary>
    ''' Starts as an empty list rather than Nothing, so it can be read before any site is picked.
    ''' </summary>
    Dim oSelectedSites As List(Of String) = New List(Of String)
    Dim oSelectedSitesCSV As String = ""

    Private FreezeGridColumns As Boolean

    ''' <summary>
    ''' Designer controls exist only after InitializeComponent has run, so any code added here that
    ''' touches them must come after this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
