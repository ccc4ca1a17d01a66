' Binds a caller-supplied DataTable to an Infragistics data chart and plots one numeric column as
' a spline area over a date axis. The caller must assign dt before calling REFRESH_CHART.
Imports Infragistics
Imports Microsoft.Win32
Imports Microsoft.SqlServer
Imports System
Imports System.Data
Imports System.Windows
Imports System.Windows.Controls
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic

Public Class UC_Chart
    Public dt As DataTable
    Public Sub New()
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' If dt is Nothing, the exception is caught and shown in a message box rather than propagated.
    ''' </summary>
    Sub REFRESH_CHART()
        Try
            XamDataChart1.DataContext = dt.DefaultView

            xmXAxis1.ItemsSource = dt.DefaultView
            xmXAxis1.DateTimeMemberPath = "POSTING_DATE"
            xmXAxis1.Label = "{POSTING_DATE:MMM yyyy}"
            SplineAreaSeries1.ItemsSource = dt.DefaultView
            SplineAreaSeries1.ValueMemberPath = "WIP_BAL_SYS_CUR"

        Catch ex As Exception
            MsgBox("Error while refreshing chart " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub
    Private Sub UC_Chart_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        XamDataChart1.Margin = New Thickness(5)
    End Sub
End Class
