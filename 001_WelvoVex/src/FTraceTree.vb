' Adds fields and a constructor to the partial FTraceTree class; creating it builds its components
' first.
Imports Microsoft.VisualBasic.PowerPacks
Imports PubObjects
Imports Infragistics.Win.UltraWinTree

Imports Syncfusion.Pdf

Partial Public Class FTraceTree

    Public oCSTRING_SYSADM_TRACE_TREE As String = ""

    Private dt As DataTable
    Dim LastTabSelected As String = ""

    ''' <summary>
    ''' InitializeComponent runs here, before any other code can use the class's components.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
