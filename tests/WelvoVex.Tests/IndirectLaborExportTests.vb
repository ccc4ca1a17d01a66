Imports ClosedXML.Excel

''' <summary>Labor analysis: the indirect-labour tab exported to Excel holds the tab's rows and no row for its grid's add row.</summary>
<Collection("App")>
Public Class IndirectLaborExportTests

    <Fact>
    Public Sub IndirectLaborTab_ExportedToExcel_HoldsJustTheTabsRows()
        Dim oServer = StartSqlServerStandIn("indirect_export_sql")
        Dim oFile = Path.Combine(Path.GetTempPath(), "Indirect_" & Guid.NewGuid().ToString("N") & ".xls")
        Try
            Using oConnection As New SqlClient.SqlConnection("Data Source=" & oSERVER_NAME & ";Initial Catalog=DEMO;User ID=SYSADM;Password=SYSADM")
                oConnection.Open()
                Dim oInsert As New SqlClient.SqlCommand("INSERT INTO APPLICATION_GLOBAL (DBVERSION) VALUES ('7.0.8');" &
                    "INSERT INTO EMPLOYEE (ID, FIRST_NAME, LAST_NAME) VALUES ('E1', 'ANN', 'LEE');" &
                    "INSERT INTO INDIRECT (ID, DESCRIPTION) VALUES ('CL', 'CLEANING'), ('TR', 'TRAINING');" &
                    "INSERT INTO LABOR_TICKET (TRANSACTION_ID, TYPE, HOURS_WORKED, TRANSACTION_DATE, DEPARTMENT_ID, EMPLOYEE_ID, INDIRECT_ID) VALUES " &
                    "(1, 'I', 1.5, @oDate, 'D1', 'E1', 'CL'), (2, 'I', 2.0, @oDate, 'D1', 'E1', 'TR'), (3, 'R', 4.0, @oDate, 'D1', 'E1', NULL)", oConnection)
                oInsert.Parameters.AddWithValue("@oDate", Today.AddDays(-1))
                oInsert.ExecuteNonQuery()
            End Using

            Using oWatcher As New MessageBoxWatcher, oSave As New Timer With {.Interval = 200}, oForm As New FLaborTickets
                ' The user types the file's full path in the save dialog's "File name:" and saves.
                AddHandler oSave.Tick, Sub()
                                           For Each oDialog In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Controls.OfType(Of Button).Any(Function(b) b.Text = "Save")).ToList()
                                               oDialog.Controls.OfType(Of ComboBox).Single(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.Text = "Indirect Labor Analysis by Department").Text = oFile
                                               oDialog.Controls.OfType(Of Button).Single(Function(b) b.Text = "Save").PerformClick()
                                           Next
                                       End Sub
                oSave.Start()
                oForm.CMBO_DATABASES.DataSource = oDATABASE_NAMES_ARRAY
                oForm.CMBO_DATABASES.Text = oDATABASE_NAMES_ARRAY(0)
                oForm.Show()
                oWatcher.Pump()
                ' The user loads the tickets, opens the indirect-labour tab and exports it to Excel.
                oForm.Btn_Refresh.PerformClick()
                oForm.TAB_CONTROL.SelectedTab = oForm.TAB_CONTROL.Tabs("Indirect Labor by Category")
                oWatcher.Pump(300)
                oForm.Btn_Excel2.PerformClick()
                oForm.Close()
            End Using

            Using oStream = File.OpenRead(oFile), oBook As New XLWorkbook(oStream)
                Assert.Equal({"DataSet1 (2 rows)", "Department|IndirectDesc|Employee|TotHoursWorked", "D1|CLEANING|E1 - ANN - LEE|1.50000000", "D1|TRAINING|E1 - ANN - LEE|2.00000000"},
                             oBook.Worksheet(1).RowsUsed().Skip(2).Select(Function(r) String.Join("|", r.CellsUsed().Select(Function(c) c.GetString()))))
            End Using
        Finally
            File.Delete(oFile)
            oServer.Kill()
            oServer.WaitForExit(5000)
        End Try
    End Sub
End Class
