' Builds labor summaries from labor ticket data and feeds two local reports on the form.
' CLEAR_DATA empties the analysis tables and resets the summary labels. RECALC_UTILIZATION_BY_DPT
' sums hours straight from the LABOR_ANALYSIS table. The two report methods instead read only the
' rows currently filtered into the DGV_LABOR_ANALYSIS grid, so grid filters change the reports but
' not the utilization table. Each report method clears its target table, refills it, picks a
' report file by checkbox, binds it as "DataSet1" and passes a date-range subtitle. Errors are
' caught in each method and shown in a message box.
Imports WelvoVex.IOFunctions
Imports Infragistics.Win.UltraWinGrid
Imports <xmlns:ns="urn:schemas-microsoft-com:office:spreadsheet">
Imports System.Data.SqlClient
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Microsoft.Reporting.WinForms
Imports INFRA = Infragistics.Win

Partial Public Class FLaborTickets
    Inherits System.Windows.Forms.Form

#Region "LABOR_ANALYSIS"

    ''' <summary>
    ''' Resets three tables and puts the two labels back to their bare prefixes; INDIRECT_ANALYSIS
    ''' and EFF_BY_DPT_2 are left as they are here.
    ''' </summary>
    Private Sub CLEAR_DATA()
        DsLaborTickets.LABOR_ANALYSIS.Clear()
        DsLaborTickets.UTILIZATION_BY_DPT.Clear()
        DsLaborTickets.EFF_BY_DPT_BY_EMPL.Clear()

        Lbl_TOT_LABOR_COST.Text = "Total Labor $: "
        Lbl_HOURS_WORKED_SUMMARY.Text = "Tot Hours Worked: "
    End Sub

    ''' <summary>
    ''' Example: in department "A", a 3-hour ticket marked Direct and a 2-hour ticket marked
    ''' Indirect give one row with DirectHours 3 and IndirectHours 2.
    ''' </summary>
    Private Sub RECALC_UTILIZATION_BY_DPT()
        Try
            'Refresh grid for Direct Vs Indirect by Department
            Me.DsLaborTickets.UTILIZATION_BY_DPT.Clear()

            ' Each ticket's hours land in at most one of the two projected columns; any other
            ' LT_DirectVsIndirect value adds 0 to both.
            Dim Query = (From L In Me.DsLaborTickets.LABOR_ANALYSIS
                         Select Department = L.LT_DPT,
                                Indirect = If(L.LT_DirectVsIndirect = "Indirect", L.LT_TOT_HOURS_WORKED, 0D),
                                Direct = If(L.LT_DirectVsIndirect = "Direct", L.LT_TOT_HOURS_WORKED, 0D)
                         Group By Department Into TotDirect = Sum(Direct), TotIndirect = Sum(Indirect)
                         Order By Department)

            ' Rows are added in department order because of the Order By clause.
            For Each oEl In Query.ToList
                Dim NewRow As DsLaborTickets.UTILIZATION_BY_DPTRow = Me.DsLaborTickets.UTILIZATION_BY_DPT.NewRow
                NewRow.Department = oEl.Department
                NewRow.DirectHours = oEl.TotDirect
                NewRow.IndirectHours = oEl.TotIndirect

                Me.DsLaborTickets.UTILIZATION_BY_DPT.Rows.Add(NewRow)
            Next
        Catch ex As Exception
            MsgBox("Error while refreshing Direct vs Indirect by department" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Writes one row per ticket without grouping, so any totals are left to the chosen report.
    ''' </summary>
    Private Sub RECALC_EFFICIENCY_BY_DEPARTMENT()
        Try
            Me.DsLaborTickets.EFF_BY_DPT_BY_EMPL.Clear()
            Me.DsLaborTickets.EFF_BY_DPT_2.Clear()

            ' Takes only data rows that pass the grid's filters and skips group-by header rows, so
            ' the report follows what the user sees.
            Dim oRows() As Infragistics.Win.UltraWinGrid.UltraGridRow = DGV_LABOR_ANALYSIS.Rows.GetFilteredInNonGroupByRows
            If 1 = 1 Then
                ' Rows whose Skip cell is -1 are dropped. A "Setup" ticket fills SETUP_EFF and a
                ' "Run" ticket fills RUN_EFF; any other type gives 0 in both. CDate throws on an
                ' empty date cell, which the Catch below reports.
                Dim query = From r In oRows
                            Select oSkip = r.Cells("Skip").Value, Department = r.Cells("LT_DPT").Value,
                                   oYear = CDate(r.Cells("LT_TRX_DATE").Value).Year, oPeriod = CDate(r.Cells("LT_TRX_DATE").Value).Month, Employee = r.Cells("LT_EMPLOYEE_INFO").Value,
                                   SETUP_EFF = If(r.Cells("LT_TYPE").Value = "Setup", CDec(r.Cells("LT_EFFICIENCY").Value), 0D),
                                   RUN_EFF = If(r.Cells("LT_TYPE").Value = "Run", CDec(r.Cells("LT_EFFICIENCY").Value), 0D)
                            Where oSkip <> -1
                            Order By Department, oYear, oPeriod, Employee

                For Each oEl In query
                    Dim NewRow As DsLaborTickets.EFF_BY_DPT_BY_EMPLRow = Me.DsLaborTickets.EFF_BY_DPT_BY_EMPL.NewRow
                    NewRow.Department = oEl.Department
                    ' Year is used only for sorting; the row stores just the month number.
                    NewRow.Period = oEl.oPeriod
                    NewRow.Employee = oEl.Employee

                    ' A zero efficiency leaves the field unassigned instead of writing 0.
                    If oEl.SETUP_EFF <> 0D Then
                        NewRow.SETUP_EFF = oEl.SETUP_EFF
                    End If

                    If oEl.RUN_EFF <> 0D Then
                        NewRow.RUN_EFF = oEl.RUN_EFF
                    End If

                    Me.DsLaborTickets.EFF_BY_DPT_BY_EMPL.Rows.Add(NewRow)
                Next

            End If

            Dim sRptName As String
            If CHK_BY_EMPL.Checked Then
                sRptName = oEFFICIENCY_BY_DPT_BY_EMPL_REPORT_PATH_AND_NAME
            Else
                sRptName = oEFFICIENCY_BY_DEPARTMENT_REPORT_PATH_AND_NAME
            End If

            ReportViewer1.ZoomMode = ZoomMode.PageWidth
            ReportViewer1.ProcessingMode = ProcessingMode.Local
            ReportViewer1.LocalReport.ReportPath = sRptName
            ' Cleared before adding so the report holds a single "DataSet1" source on repeated
            ' runs.
            ReportViewer1.LocalReport.DataSources.Clear()
            Dim datasource1 As ReportDataSource = New ReportDataSource()
            datasource1.Name = "DataSet1"
            datasource1.Value = EFF_BY_DPT_BY_EMPLBindingSource
            ReportViewer1.LocalReport.DataSources.Add(datasource1)

            Dim oSubTitle As String = "Report based on labor tickets" & " from " & CDate(DT_START.Value).ToShortDateString & " to " & CDate(DT_END.Value).ToShortDateString
            Dim reportParameters(0) As ReportParameter
            ' The name must match the report's parameter name exactly; the third argument passes
            ' False for the parameter's visibility.
            reportParameters(0) = New ReportParameter("Paremeter_SubTitle", oSubTitle, False)
            ReportViewer1.LocalReport.SetParameters(reportParameters)
            ReportViewer1.RefreshReport()

        Catch ex As Exception
            MsgBox("Error while calculating efficiency by department" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Totals indirect hours per department, indirect description and employee, then shows them in
    ''' the second report viewer.
    ''' </summary>
    Private Sub REFRESH_INDIRECT_LABOR_BY_CATEGORY()
        Try

            Me.DsLaborTickets.INDIRECT_ANALYSIS.Clear()

            Dim oRows() As Infragistics.Win.UltraWinGrid.UltraGridRow = DGV_LABOR_ANALYSIS.Rows.GetFilteredInNonGroupByRows
            ' Filters on LT_TYPE = "Indirect", not on LT_DirectVsIndirect as the utilization query
            ' does. Example: two indirect tickets of 1.5 and 2.5 hours for the same employee and
            ' description sum to one 4.0-hour row.
            Dim query = From r In oRows
                        Select oSkip = r.Cells("Skip").Value, Department = r.Cells("LT_DPT").Value,
                               LT_Type = r.Cells("LT_TYPE").Value, Indirect = r.Cells("LT_IndirectDesc").Value, Employee = r.Cells("LT_EMPLOYEE_INFO").Value,
                               HoursWorked = CDec(r.Cells("LT_TOT_HOURS_WORKED").Value)
                        Where oSkip <> -1 And LT_Type = "Indirect"
                        Group By Department, Indirect, Employee Into TotHoursWorked = Sum(HoursWorked)
                        Order By Department, Indirect, Employee

            For Each oEl In query
                Dim NewRow As DsLaborTickets.INDIRECT_ANALYSISRow = Me.DsLaborTickets.INDIRECT_ANALYSIS.NewRow
                NewRow.Department = oEl.Department
                NewRow.IndirectDesc = oEl.Indirect
                NewRow.Employee = oEl.Employee
                NewRow.TotHoursWorked = oEl.TotHoursWorked
                Me.DsLaborTickets.INDIRECT_ANALYSIS.Rows.Add(NewRow)
            Next

            Dim sRptName As String
            ' The checkbox picks between the per-employee layout and the plain layout; both read
            ' the same table.
            If CHK_BY_EMPL_IND_ANAL.Checked Then
                sRptName = oINDIRECT_ANALYSIS_BY_EMPL_REPORT_PATH_AND_NAME
            Else
                sRptName = oINDIRECT_ANALYSIS_REPORT_PATH_AND_NAME
            End If

            ReportViewer2.ZoomMode = ZoomMode.PageWidth
            ReportViewer2.ProcessingMode = ProcessingMode.Local
            ReportViewer2.LocalReport.ReportPath = sRptName
            ' Same single-source binding as the efficiency report, but on the second viewer.
            ReportViewer2.LocalReport.DataSources.Clear()
            Dim datasource2 As ReportDataSource = New ReportDataSource()
            datasource2.Name = "DataSet1"
            datasource2.Value = Me.INDIRECT_ANALYSISBindingSource
            ReportViewer2.LocalReport.DataSources.Add(datasource2)

            ' Uses the same date pickers as the efficiency report, so both subtitles show the same
            ' range.
            Dim oSubTitle As String = "Report based on labor tickets" & " from " & CDate(DT_START.Value).ToShortDateString & " to " & CDate(DT_END.Value).ToShortDateString
            Dim reportParameters(0) As ReportParameter
            reportParameters(0) = New ReportParameter("Paremeter_SubTitle", oSubTitle, False)
            ReportViewer2.LocalReport.SetParameters(reportParameters)
            ReportViewer2.RefreshReport()
        Catch ex As Exception
            MsgBox("Error while refreshing Indirect Labor Analysis" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

#End Region

End Class
