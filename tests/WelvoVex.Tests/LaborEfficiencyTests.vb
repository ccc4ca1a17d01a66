''' <summary>Labor analysis: the efficiency tab reports the loaded tickets, and the grid's pending add row is no ticket.</summary>
<Collection("App")>
Public Class LaborEfficiencyTests

    <Fact>
    Public Sub EfficiencyTab_ReportsEachLoadedTicket()
        Dim oServer = StartSqlServerStandIn("labor_efficiency_sql")
        Try
            Using oConnection As New SqlClient.SqlConnection("Data Source=" & oSERVER_NAME & ";Initial Catalog=DEMO;User ID=SYSADM;Password=SYSADM")
                oConnection.Open()
                Dim oInsert As New SqlClient.SqlCommand("INSERT INTO APPLICATION_GLOBAL (DBVERSION) VALUES ('7.0.8');" &
                    "INSERT INTO LABOR_TICKET (TRANSACTION_ID, TYPE, HOURS_WORKED, TRANSACTION_DATE, DEPARTMENT_ID, EMPLOYEE_ID) VALUES (1, 'R', 2.5, @oDate, 'D1', 'E1'), (2, 'S', 1.0, @oDate, 'D1', 'E1')", oConnection)
                oInsert.Parameters.AddWithValue("@oDate", Today.AddDays(-1))
                oInsert.ExecuteNonQuery()
            End Using

            Using oWatcher As New MessageBoxWatcher, oForm As New FLaborTickets
                oForm.CMBO_DATABASES.DataSource = oDATABASE_NAMES_ARRAY
                oForm.CMBO_DATABASES.Text = oDATABASE_NAMES_ARRAY(0)
                oForm.Show()
                oWatcher.Pump()
                oForm.Btn_Refresh.PerformClick()
                ' The user looks at the tickets' grid, then clicks the efficiency tab.
                oForm.TAB_CONTROL.SelectedTab = oForm.TAB_CONTROL.Tabs("Labor Analysis")
                oForm.ActiveControl = oForm.DGV_LABOR_ANALYSIS
                oWatcher.Pump(300)
                oForm.ActiveControl = oForm.TAB_CONTROL
                oForm.TAB_CONTROL.SelectedTab = oForm.TAB_CONTROL.Tabs("Efficiency Analysis")
                oWatcher.Pump(300)

                Assert.Equal("Total rows: 2", oForm.Lbl_Tot_rows_DGV_LABOR_ANALYSIS.Text)
                Assert.Equal(2, oForm.DsLaborTickets.EFF_BY_DPT_BY_EMPL.Rows.Count)
                oForm.Close()
                Assert.Empty(oWatcher.Messages)
            End Using
        Finally
            oServer.Kill()
            oServer.WaitForExit(5000)
        End Try
    End Sub
End Class
