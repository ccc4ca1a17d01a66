' Shows the rows of dt2 in a pie chart and a data chart, and prints whichever chart is visible.
' The caller sets dt2 and oChartTitle before the control loads, because the Loaded handler binds
' them once through REFRESH_CHART. Errors from loading or printing are shown in a message box.
Imports System.Windows
Imports Infragistics.Controls.Charts
Imports Infragistics.Controls.Interactions
Imports Infragistics.Windows.Reporting

Public Class UC_QuickChartForGrids
    Public dt2 As DataTable
    
    ''' <summary>
    ''' Shown as the data chart's subtitle, not the pie chart's.
    ''' </summary>
    Public oChartTitle As String
    Private Sub UC_Chart_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Try
            ' Calling it again after changing dt2 or the title rebinds both charts.
            REFRESH_CHART()
        Catch ex As Exception
            MsgBox("Error while opening quick chart..." & vbNewLine & ex.Message)
        End Try
    End Sub

    Sub REFRESH_CHART()
        Try
            ' Every chart binds to this context with {Binding}, so dt2 needs Name and Value
            ' columns. A Nothing dt2 raises an error to the caller.
            UserControl1.DataContext = dt2.DefaultView
            XamDataChart1.Subtitle = oChartTitle
        Catch ex As Exception
            ' Passes the error to the caller, so the Loaded handler shows it.
            Throw
        End Try
    End Sub

    Private Sub BtnPrintRprt_Click(sender As Object, e As RoutedEventArgs) Handles BtnPrintRprt.Click
        Try
            Dim ReportX As Report = New Report()

            ' The pie chart is printed when it is visible; in any other state the data chart is
            ' printed.
            If XamPieChart1.Visibility = Visibility.Visible Then
                Dim pieChartSection = New EmbeddedVisualReportSection(XamPieChart1)
                ReportX.Sections.Add(pieChartSection)

                ReportX.ReportSettings.Margin = New Thickness(20)
                XamReportPreview1.GeneratePreview(ReportX, False, False)
                ' Applies the template before DocumentViewer is read to set the zoom.
                XamReportPreview1.ApplyTemplate()
                XamReportPreview1.DocumentViewer.Zoom = 120
                ReportX.Print(True, True)
            Else
                Dim pieChartSection = New EmbeddedVisualReportSection(XamDataChart1)
                ReportX.Sections.Add(pieChartSection)

                ReportX.ReportSettings.Margin = New Thickness(20)
                XamReportPreview1.GeneratePreview(ReportX, False, False)
                XamReportPreview1.ApplyTemplate()
                XamReportPreview1.DocumentViewer.Zoom = 120
                ReportX.Print(True, True)
            End If

        Catch ex As Exception
            MsgBox("Error while printing quick chart..." & vbNewLine & ex.Message)
        End Try
    End Sub
End Class
