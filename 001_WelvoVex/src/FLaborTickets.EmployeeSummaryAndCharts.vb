' Builds the employee summary report and the labor analysis charts for the labor tickets form.
' REFRESH_EMPLOYEE_SUMMARY reads the SQL query out of the report definition file, runs it for the
' chosen employee and date range, and hands the result and matching parameters to the local report
' viewer. CHART_IT2 reads the summary total of each top-level group in the analysis grid into
' oTempGroupbyTable and opens a modal chart form on a copy of it. REFRESH_CHARTS sums hours from
' the LABOR_ANALYSIS table by type, department and resource and binds each result to its chart,
' while the InvalidDataReceived handlers show a placeholder on charts with nothing to plot.
Imports Infragistics.UltraChart.Shared.Events
Imports Infragistics.UltraChart.Shared.Styles
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports System.Xml
Imports Microsoft.Reporting.WinForms

Partial Public Class FLaborTickets
    Inherits System.Windows.Forms.Form

#Region "Employee Summary"
    ''' <summary>
    ''' Runs the report query in code, because in local processing mode the viewer does not execute
    ''' the queries stored in the report definition, and then binds the filled table as the report's
    ''' data source.
    ''' </summary>
    Private Sub REFRESH_EMPLOYEE_SUMMARY()
        Try
            Dim oEmployee As String
            ' With no employee selected the parameter becomes "%", the SQL wildcard, which widens
            ' the match only if the report's query compares with LIKE.
            If IsNothing(comboEmployee.Value) = True Then
                oEmployee = "%"
            Else
                oEmployee = CStr(comboEmployee.Value)
            End If
            Dim oDate1, oDate2 As DateTime
            ' Ignoring dates swaps in a fixed range from 1/1/1950 to 1/1/2050 instead of reading
            ' the date pickers.
            If CHK_IGNORE_DATES.Checked = True Then
                oDate1 = CDate("1/1/1950")
                oDate2 = CDate("1/1/2050")
            Else
                If IsNothing(DT_START.Value) = True Then
                    MsgBox("Please enter a start date.")
                    Exit Sub
                End If
                If IsNothing(DT_END.Value) = True Then
                    MsgBox("Please enter an End date.")
                    Exit Sub
                End If

                oDate1 = CDate(DT_START.Value)
                ' Moves the end to the last second of the chosen day, so an end date of 3/15 gives
                ' 3/15 23:59:59 and tickets from that day still fall inside the range.
                oDate2 = DT_END.Value.AddDays(1).AddSeconds(-1)
            End If
            Dim localDatei = oDate1
            Dim localDatej = oDate2

            ' Load the XML file 
            Dim pathAndReportName As String = oEMPLOYEE_SUMMARY_REPORT_PATH_AND_NAME
            reportViewerEmployee.ZoomMode = ZoomMode.Percent
            reportViewerEmployee.ProcessingMode = ProcessingMode.Local
            reportViewerEmployee.LocalReport.ReportPath = pathAndReportName

            Dim reportXml = New XmlDocument()
            ' The report definition is opened a second time as plain XML so that its query text
            ' can be read.
            reportXml.Load(pathAndReportName)

            'EXTRACTS THE SQL QUERY FROM THE XML INTO A STRING.
            Dim SELECT_COMMAND As String = reportXml.GetElementsByTagName("CommandText").Item(0).InnerText.ToString()

            Dim DsResult As DataSet = New DataSet("Result")

            Dim da1 As New SqlClient.SqlDataAdapter(SELECT_COMMAND, oCSTRING_SYSADM_LT)

            If Not (IsNothing(da1)) Then
                ' These names must match the @ placeholders in the query text taken from the
                ' report file, or the command fails when Fill runs.
                da1.SelectCommand.Parameters.AddWithValue("@oPARAMETER1", oEmployee)
                da1.SelectCommand.Parameters.AddWithValue("@oPARAMETER2", localDatei)
                da1.SelectCommand.Parameters.AddWithValue("@oPARAMETER3", localDatej)
                da1.Fill(DsResult)
                da1.Dispose()
            End If


            ' The subtitle shows the end day itself, since ToShortDateString drops the 23:59:59
            ' added above; with dates ignored it reads 1/1/1950 to 1/1/2050.
            Dim oReportSubtitle As String = "Report based on labor tickets from " & oDate1.ToShortDateString & " to " & oDate2.ToShortDateString & " for employee: " & comboEmployee.Text


            reportViewerEmployee.LocalReport.DataSources.Clear()
            reportViewerEmployee.ProcessingMode = ProcessingMode.Local
            reportViewerEmployee.LocalReport.ReportPath = pathAndReportName
            Dim rdsSet1 As New ReportDataSource
            rdsSet1.Name = "DSet1"
            ' An upper bound of 3 gives four slots, 0 to 3. Each name must be declared in the
            ' report definition, or SetParameters throws. The last argument makes the three query
            ' parameters visible and keeps the subtitle hidden.
            Dim reportParameters(3) As ReportParameter
            reportParameters(0) = New ReportParameter("oPARAMETER1", oEmployee, True)
            reportParameters(1) = New ReportParameter("oPARAMETER2", localDatei, True)
            reportParameters(2) = New ReportParameter("oPARAMETER3", localDatej, True)
            reportParameters(3) = New ReportParameter("Paremeter_SubTitle", oReportSubtitle, False)

            reportViewerEmployee.LocalReport.SetParameters(reportParameters)

            ' Only one table is filled, so Tables(0) holds the query result. "DSet1" must match
            ' the dataset name inside the report definition.
            rdsSet1.Value = DsResult.Tables(0)
            reportViewerEmployee.LocalReport.DataSources.Add(rdsSet1)
            reportViewerEmployee.ZoomMode = ZoomMode.Percent
            reportViewerEmployee.ShowContextMenu = True
            reportViewerEmployee.RefreshReport()
        Catch ex As Exception
            MsgBox("Error while refreshing Employee Summary report" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub
    ''' <summary>
    ''' Charts the outermost grouping of the analysis grid, one category per group-by row, with the
    ''' measure chosen in OP_CHART_IT.
    ''' </summary>
    Private Sub CHART_IT2()
        Try
            oTempGroupbyTable.Rows.Clear()
            ' The enumerator is used only to count group-by rows, as a check that the user has
            ' grouped the grid.
            Dim groupRows As IEnumerable = DGV_LABOR_ANALYSIS.Rows.GetRowEnumerator(GridRowType.GroupByRow, Nothing, Nothing)

            Dim cSum As Integer = 0

            For Each row1 In groupRows
                cSum = cSum + 1
            Next

            If cSum = 0 Then
                MsgBox("Please add some fields to the Group by box on the left and try again..", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If

            Dim oGROUP As String
            Dim NumberOfGroups As Integer = 1
            Dim oGroupByCaption As String = ""
            ' When several columns are grouped, the caption names only the first one found in band
            ' column order.
            For Each c As UltraGridColumn In DGV_LABOR_ANALYSIS.DisplayLayout.Bands(0).Columns
                If c.IsGroupByColumn = True Then
                    oGroupByCaption = "Grouped by " & c.Header.Caption
                    Exit For
                End If
            Next
            ' Once the grid is grouped, its top-level rows are group-by rows. Values are taken
            ' only at that outer level, and each value sums all of its child rows.
            For Each group As UltraGridGroupByRow In DGV_LABOR_ANALYSIS.Rows
                If group.IsGroupByRow = True Then
                    ' Blank group values get numbered labels, so two blank groups become "Empty
                    ' Group 1" and "Empty Group 2" and stay separate categories in the chart.
                    If group.ValueAsDisplayText.Length < 1 Then
                        oGROUP = "Empty Group " & NumberOfGroups
                        NumberOfGroups = NumberOfGroups + 1
                    Else
                        oGROUP = group.ValueAsDisplayText
                    End If
                    ' The grid band must define the summary named here, or the lookup throws. An
                    ' option value other than these two adds no rows, which leaves the chart
                    ' empty.
                    Select Case OP_CHART_IT.Value
                        Case "Tot Dollars"
                            oTempGroupbyTable.Rows.Add(oGROUP, group.ChildBands(0).Rows.SummaryValues("SUM_TOT_ACT_COST").Value)
                        Case "Tot Hours"
                            oTempGroupbyTable.Rows.Add(oGROUP, group.ChildBands(0).Rows.SummaryValues("SUM_LT_TOT_HOURS_WORKED").Value)
                    End Select

                End If
            Next
            Select Case OP_CHART_IT.Value
                Case "Tot Dollars"
                    oGroupByCaption = oGroupByCaption & " (Tot Dollars)"
                Case "Tot Hours"
                    oGroupByCaption = oGroupByCaption & " (Tot Hours)"
            End Select
            Dim FORa As New FChartIt
            FORa.Text = "Chart it: Labor Analysis - " & oGroupByCaption
            ' The chart form receives a copy, so its table does not change when oTempGroupbyTable
            ' is cleared at the start of the next call.
            FORa.UC_QuickChartForGrids1.dt2 = oTempGroupbyTable.Copy
            FORa.ShowDialog()
        Catch ex As Exception
            MsgBox("The Chart couldn't be generated. Please try again using other field for grouping..." & vbCrLf & "This often happens when the data in field used for grouping has non-visible spaces or especial characters." & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Rebuilds the summary charts from whatever LABOR_ANALYSIS currently holds in DsLaborTickets,
    ''' so that table must be filled before this is called.
    ''' </summary>
    Private Sub REFRESH_CHARTS()
        Try


            ' A single Hashtable is shared by every chart. It is assigned only to charts with no
            ' LabelHash yet, so a hashtable already on a chart is kept.
            Dim oLabelsHash As New Hashtable()

            oLabelsHash.Add("LABELS", New Labels())

            If IsNothing(CHART_DIRECT_VS_INDIRECT.LabelHash) = True Then
                CHART_DIRECT_VS_INDIRECT.LabelHash = oLabelsHash
            End If
            CHART_DIRECT_VS_INDIRECT.Tooltips.Format = TooltipStyle.Custom
            ' The "<LABELS>" token in the tooltip format refers to the "LABELS" key added to the
            ' LabelHash above.
            CHART_DIRECT_VS_INDIRECT.Tooltips.FormatString = "<LABELS>"
            ' Any type other than "Indirect" is folded into "Direct". With Indirect 4, Setup 2 and
            ' Run 6 hours, the result is Direct 8 and Indirect 4, sorted by name. Dividing by 1
            ' with "/" makes TotHours a Double.
            Dim query = From ro As DsLaborTickets.LABOR_ANALYSISRow In DsLaborTickets.LABOR_ANALYSIS _
                        Group By oGROUP = If(ro.LT_TYPE = "Indirect", "Indirect", "Direct") Into TotByGroup = Sum(ro.LT_TOT_HOURS_WORKED) _
                        Select oGROUP, TotHours = TotByGroup / 1 Order By oGROUP Ascending


            ' When the table has no rows, binding is skipped and the chart keeps its earlier data.
            ' ToList runs the query again on each call.
            If query.ToList.Count > 0 Then
                CHART_DIRECT_VS_INDIRECT.DataSource = query.ToList
                CHART_DIRECT_VS_INDIRECT.DataBind()
                CHART_DIRECT_VS_INDIRECT.ChartType = ChartType.DoughnutChart
                CHART_DIRECT_VS_INDIRECT.PieChart.Labels.FormatString = "<ITEM_LABEL> <PERCENT_VALUE:#>%"
                CHART_DIRECT_VS_INDIRECT.Transform3D.XRotation = 50
                CHART_DIRECT_VS_INDIRECT.Transform3D.YRotation = -90
            End If
            If IsNothing(CHART_SETUP_VS_RUN.LabelHash) = True Then
                CHART_SETUP_VS_RUN.LabelHash = oLabelsHash
            End If
            CHART_SETUP_VS_RUN.Tooltips.Format = TooltipStyle.Custom
            CHART_SETUP_VS_RUN.Tooltips.FormatString = "<LABELS>"
            ' Groups by the raw type and drops the "Indirect" group after grouping. With the
            ' example above, this yields Run 6 and Setup 2. The chart type is left as it already
            ' is.
            Dim query2 = From ro As DsLaborTickets.LABOR_ANALYSISRow In DsLaborTickets.LABOR_ANALYSIS _
                        Group By oGROUP = ro.LT_TYPE Into TotByGroup = Sum(ro.LT_TOT_HOURS_WORKED) _
                        Where Not oGROUP = "Indirect" Select oGROUP, TotHours = TotByGroup / 1 Order By oGROUP Ascending


            If query2.ToList.Count > 0 Then
                CHART_SETUP_VS_RUN.DataSource = query2.ToList
                CHART_SETUP_VS_RUN.DataBind()
                CHART_SETUP_VS_RUN.PieChart.Labels.FormatString = "<ITEM_LABEL> <PERCENT_VALUE:#>%"
                CHART_SETUP_VS_RUN.Transform3D.XRotation = 50
                CHART_SETUP_VS_RUN.Transform3D.YRotation = -90
            End If
            If IsNothing(CHART_BY_DEPARTMENT.LabelHash) = True Then
                CHART_BY_DEPARTMENT.LabelHash = oLabelsHash
            End If
            CHART_BY_DEPARTMENT.Tooltips.Format = TooltipStyle.Custom
            CHART_BY_DEPARTMENT.Tooltips.FormatString = "<LABELS>"
            ' Groups hours by department only. This chart keeps its existing chart type and label
            ' format.
            Dim query3 = From ro As DsLaborTickets.LABOR_ANALYSISRow In DsLaborTickets.LABOR_ANALYSIS _
                        Group By oGROUP = ro.LT_DPT Into TotByGroup = Sum(ro.LT_TOT_HOURS_WORKED) _
                        Select oGROUP, TotHours = TotByGroup / 1 Order By oGROUP Ascending


            If query3.ToList.Count > 0 Then
                CHART_BY_DEPARTMENT.DataSource = query3.ToList
                CHART_BY_DEPARTMENT.DataBind()
            End If
            If IsNothing(CHART_BY_RESOURCE.LabelHash) = True Then
                CHART_BY_RESOURCE.LabelHash = oLabelsHash
            End If
            CHART_BY_RESOURCE.Tooltips.Format = TooltipStyle.Custom
            CHART_BY_RESOURCE.Tooltips.FormatString = "<LABELS>"
            ' Groups hours by resource, then shows the result as a doughnut with percentage
            ' labels, the same way as the direct/indirect chart.
            Dim query4 = From ro As DsLaborTickets.LABOR_ANALYSISRow In DsLaborTickets.LABOR_ANALYSIS _
                        Group By oGROUP = ro.LT_RESOURCE Into TotByGroup = Sum(ro.LT_TOT_HOURS_WORKED) _
                        Select oGROUP, TotHours = TotByGroup / 1 Order By oGROUP Ascending


            If query4.ToList.Count > 0 Then
                CHART_BY_RESOURCE.DataSource = query4.ToList
                CHART_BY_RESOURCE.DataBind()
                CHART_BY_RESOURCE.ChartType = ChartType.DoughnutChart
                CHART_BY_RESOURCE.PieChart.Labels.FormatString = "<ITEM_LABEL> <PERCENT_VALUE:#>%"
                CHART_BY_RESOURCE.Transform3D.XRotation = 50
                CHART_BY_RESOURCE.Transform3D.YRotation = -90
            End If
            If IsNothing(CHART_UTIL_BY_CELL.LabelHash) = True Then
                CHART_UTIL_BY_CELL.LabelHash = oLabelsHash
            End If
            CHART_UTIL_BY_CELL.Tooltips.Format = TooltipStyle.Custom
            CHART_UTIL_BY_CELL.Tooltips.FormatString = "<LABELS>"


            ' No data is bound to this chart here; the two calls only exclude the columns at
            ' indexes 3 and 4 from the data it already holds.
            CHART_UTIL_BY_CELL.Data.IncludeColumn(3, False)
            CHART_UTIL_BY_CELL.Data.IncludeColumn(4, False)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub
    ''' <summary>
    ''' Shown when the direct/indirect chart gets data it cannot plot, such as before any refresh.
    ''' FontSizeBestFit scales the placeholder text to fit the chart area.
    ''' </summary>
    Private Sub CHART_INV_EVOL_InvalidDataReceived(sender As Object, e As ChartDataInvalidEventArgs) Handles CHART_DIRECT_VS_INDIRECT.InvalidDataReceived
        e.Text = "Please Refresh Data..."
        e.LabelStyle.FontSizeBestFit = True
        e.LabelStyle.FontColor = Color.WhiteSmoke
    End Sub
    ''' <summary>
    ''' Shows the same placeholder for the department chart. The resource chart below uses an
    ''' identical handler.
    ''' </summary>
    Private Sub CHART_BY_DEPARTMENT_InvalidDataReceived(sender As Object, e As ChartDataInvalidEventArgs) Handles CHART_BY_DEPARTMENT.InvalidDataReceived
        e.Text = "Please Refresh Data..."
        e.LabelStyle.FontSizeBestFit = True
        e.LabelStyle.FontColor = Color.WhiteSmoke
    End Sub
    Private Sub CHART_BY_RESOURCE_InvalidDataReceived(sender As Object, e As ChartDataInvalidEventArgs) Handles CHART_BY_RESOURCE.InvalidDataReceived
        e.Text = "Please Refresh Data..."
        e.LabelStyle.FontSizeBestFit = True
        e.LabelStyle.FontColor = Color.WhiteSmoke
    End Sub
End Class
