' Sets up the labor tickets form and handles its lifecycle events. On load it maximizes the
' window, hides a tab, defaults the date range to the past week, gives both charts fixed palettes,
' and prepares a grouping table and the grid formatting. On closing it stores the chosen site, and
' changing the database selection calls STARTING.
Imports Infragistics.Win

Partial Public Class FLaborTickets
    Inherits System.Windows.Forms.Form

    Private WithEvents ReportViewer1 As Microsoft.Reporting.WinForms.ReportViewer
    Private WithEvents ReportViewer2 As Microsoft.Reporting.WinForms.ReportViewer
    Private WithEvents reportViewerEmployee As Microsoft.Reporting.WinForms.ReportViewer


    Private Sub FLaborTickets_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.WindowState = FormWindowState.Maximized
        Try
            Me.TAB_CONTROL.Tabs("Fields Definitions Maintenance").Visible = False

            ' For example, if today is the 10th, the range runs from the 3rd through the 10th.
            DT_START.Value = Today.AddDays(-7)
            DT_END.Value = Today()

            'PROVEER COLORES EXPLICITOS E IGUALES PARA PODER CORRELACIONAR EMPLOYEE MANO LABOR CON MANO DE OBRA INDIRECTA 
            Dim newColors() As Color = {Color.Green, Color.Red, Color.Purple, Color.BlanchedAlmond, Color.Magenta}
            CHART_DIRECT_VS_INDIRECT.ColorModel.CustomPalette = newColors

            Dim newColors2() As Color = {Color.Green, Color.Red, Color.Purple, Color.BlanchedAlmond, Color.Magenta}
            CHART_UTIL_BY_CELL.ColorModel.CustomPalette = newColors2


            Me.DsLaborTickets.CaseSensitive = False
            oTempGroupbyTable.Columns.Add("SeriesLabel", GetType(System.String))
            oTempGroupbyTable.Columns.Add("SeriesValue", GetType(System.Decimal))


            ' Set the PK
            oTempGroupbyTable.PrimaryKey = New DataColumn() {oTempGroupbyTable.Columns("SeriesLabel")}
            ' Only the labor analysis grid gets the row-count callback; the utilization grid is
            ' formatted without one.
            TorroRo.InfraWinHelper.Format_DGV_and_Summaries_Common(Me.DGV_LABOR_ANALYSIS, True, AddressOf UpdateGridRowCountLabelAction)
            TorroRo.InfraWinHelper.Format_DGV_and_Summaries_Common(Me.DGV_UTILIZATION_BY_DPT, True)

            oChiv.TE("Open BDI Labor Ticket")


        Catch ex As Exception
            ' A single catch covers every setup step, so a failure partway through skips the steps
            ' after it.
            MsgBox("Error while loading labor tickets module." + vbCrLf + ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub


    Private Sub FLaborTickets_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        My.Settings.LastSelectedSiteId = CStr(CMBO_SITE.Value)
        ' Without Save the assigned site would not persist past this session.
        My.Settings.Save()
    End Sub

    Private Sub CMBO_DATABASES_ValueChanged(sender As Object, e As EventArgs) Handles CMBO_DATABASES.ValueChanged
        Me.STARTING()
    End Sub

End Class
