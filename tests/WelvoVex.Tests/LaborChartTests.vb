Imports System.Diagnostics
Imports System.Drawing
Imports BMScommon

''' <summary>Labor analysis: the refresh loads the week's labor tickets and its charts draw their hours.</summary>
<Collection("App")>
Public Class LaborChartTests

    <Fact>
    Public Sub Refresh_ChartsDirectAgainstIndirectHours()
        Dim oServer = StartSqlServerStandIn("labor_sql")
        Try
            Using oConnection As New SqlClient.SqlConnection("Data Source=" & oSERVER_NAME & ";Initial Catalog=DEMO;User ID=SYSADM;Password=SYSADM")
                oConnection.Open()
                Dim oInsert As New SqlClient.SqlCommand("INSERT INTO APPLICATION_GLOBAL (DBVERSION) VALUES ('7.0.8');" &
                    "INSERT INTO LABOR_TICKET (TRANSACTION_ID, TYPE, HOURS_WORKED, TRANSACTION_DATE) VALUES (1, 'R', 2.5, @oDate), (2, 'S', 1.0, @oDate), (3, 'I', 3.0, @oDate)", oConnection)
                oInsert.Parameters.AddWithValue("@oDate", Today.AddDays(-1))
                oInsert.ExecuteNonQuery()
            End Using

            Using oWatcher As New MessageBoxWatcher, oForm As New FLaborTickets
                oForm.CMBO_DATABASES.DataSource = oDATABASE_NAMES_ARRAY
                oForm.CMBO_DATABASES.Text = oDATABASE_NAMES_ARRAY(0)
                oForm.Show()
                oWatcher.Pump()
                oForm.Btn_Refresh.PerformClick()
                oWatcher.Pump(300)

                Dim oChart = CType(oForm.Controls.Find("CHART_DIRECT_VS_INDIRECT", True)(0), Infragistics.Win.UltraWinChart.UltraChart)
                Dim oHours = CType(oChart.DataSource, IEnumerable).Cast(Of Object).ToDictionary(Function(o) CStr(o.GetType().GetProperty("oGROUP").GetValue(o)), Function(o) CDec(o.GetType().GetProperty("TotHours").GetValue(o)))
                Assert.Equal(3.5D, oHours("Direct"))
                Assert.Equal(3D, oHours("Indirect"))
                ' The doughnut paints Direct in the screen's first colour (green) and Indirect in its second (red).
                oChart.Size = New Size(300, 300)
                Using oImage As New Bitmap(300, 300)
                    oChart.DrawToBitmap(oImage, New Rectangle(0, 0, 300, 300))
                    Dim oColours = Enumerable.Range(0, 300 * 300).Select(Function(i) oImage.GetPixel(i Mod 300, i \ 300).ToArgb()).ToList()
                    Assert.Contains(Color.Green.ToArgb(), oColours)
                    Assert.Contains(Color.Red.ToArgb(), oColours)
                End Using
                oForm.Close()
                Assert.Empty(oWatcher.Messages)
            End Using
        Finally
            oServer.Kill()
            oServer.WaitForExit(5000)
        End Try
    End Sub
End Class
