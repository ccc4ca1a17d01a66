Imports ClosedXML.Excel

''' <summary>Exports: the Reports screen's report run on the ERP rows and exported as "xls" gives a workbook with those rows; the labour
''' analysis' indirect-labour tab shows, and exports to Excel, the tab's rows and no row for its grid's add row.</summary>
<Collection("App")>
Public Class ReportExportTests

    <Fact>
    Public Sub Report_ExportedAsXls_IsAWorkbookWithTheReportsParametersAndRows()
        Dim oServer = StartSqlServerStandIn("report_export_sql")
        Dim oReport = oRDL_FILES_FOR_REPORTS_MODULE_FOLDER_PATH & "\Parts.rdl"
        Dim oFile = Path.Combine(Path.GetTempPath(), "Parts_" & Guid.NewGuid().ToString("N") & ".xls")
        Try
            Using oConnection As New SqlClient.SqlConnection("Data Source=" & oSERVER_NAME & ";Initial Catalog=DEMO;User ID=SYSADM;Password=SYSADM")
                oConnection.Open()
                Call New SqlClient.SqlCommand("INSERT INTO PART (ID, DESCRIPTION) VALUES ('XP-1', 'BOLT'), ('XP-2', 'NUT'), ('ZZ-9', 'WASHER')", oConnection).ExecuteNonQuery()
            End Using
            Directory.CreateDirectory(oRDL_FILES_FOR_REPORTS_MODULE_FOLDER_PATH)
            File.WriteAllText(oReport, "<Report><DataSets><DataSet Name=""PartList""><Query><CommandText>SELECT ID, DESCRIPTION FROM PART WHERE ID LIKE @PartMask ORDER BY ID</CommandText></Query></DataSet></DataSets>" &
                "<ReportParameters><ReportParameter Name=""PartMask""><DataType>String</DataType><Prompt>Part mask</Prompt><DefaultValue><Values><Value>XP-%</Value></Values></DefaultValue></ReportParameter></ReportParameters></Report>")

            Using oWatcher As New MessageBoxWatcher, oSave = SaveAs("Parts.xls", oFile),
                  oForm As New F_Dashboard With {.oServerName = oSERVER_NAME, .oSysadmPws = oSYSADM_PSW, .DatabaseList = oDATABASE_NAMES_ARRAY.ToList, .ReportFilesList = GetListOfReportsThatCurrentUserCanRun()}
                oForm.Show()
                oWatcher.Pump()
                ' The user picks Parts in the report list, runs it, and exports it as "xls".
                oForm.CMBO_REPORTS.SelectedItem = oForm.CMBO_REPORTS.Items.Single(Function(i) i.DisplayText = "Parts")
                oForm.Btn_Refresh_Document_List.PerformClick()
                oForm.OP_ExportAs.Value = "xls"
                oForm.BtnExport.PerformClick()
                oForm.Close()
            End Using

            ' Written as xlsx, also to the ".xls" name.
            Using oStream = File.OpenRead(oFile), oBook As New XLWorkbook(oStream)
                Assert.Equal({"Parts", "Part mask: XP-%", "PartList (2 rows)", "ID|DESCRIPTION", "XP-1|BOLT", "XP-2|NUT"},
                             oBook.Worksheet(1).RowsUsed().Select(Function(r) String.Join("|", r.CellsUsed().Select(Function(c) c.GetString()))))
            End Using
        Finally
            File.Delete(oReport)
            File.Delete(oFile)
            oServer.Kill()
            oServer.WaitForExit(5000)
        End Try
    End Sub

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

            Using oWatcher As New MessageBoxWatcher, oSave = SaveAs("Indirect Labor Analysis by Department", oFile), oForm As New FLaborTickets
                oForm.CMBO_DATABASES.DataSource = oDATABASE_NAMES_ARRAY
                oForm.CMBO_DATABASES.Text = oDATABASE_NAMES_ARRAY(0)
                oForm.Show()
                oWatcher.Pump()
                ' The user loads the tickets, opens the indirect-labour tab and exports it to Excel.
                oForm.Btn_Refresh.PerformClick()
                oForm.TAB_CONTROL.SelectedTab = oForm.TAB_CONTROL.Tabs("Indirect Labor by Category")
                oWatcher.Pump(300)
                ' Its report shows the two rows on screen, as in the file.
                Dim oShown = CType(oForm.Controls.Find("ReportViewer2", True)(0), Microsoft.Reporting.WinForms.ReportViewer).Controls.OfType(Of TabControl).Single().TabPages(0).Controls.OfType(Of DataGridView).Single()
                Assert.Equal({"D1|CLEANING|E1 - ANN - LEE|1.50000000", "D1|TRAINING|E1 - ANN - LEE|2.00000000"},
                             oShown.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join("|", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value))))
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

    ''' <summary>The user types the file's full path as "File name:" in the save dialog that shows the given name, and saves.</summary>
    Private Shared Function SaveAs(sShownName As String, oFile As String) As Timer
        Dim oSave As New Timer With {.Interval = 200}
        AddHandler oSave.Tick, Sub()
                                   For Each oDialog In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Controls.OfType(Of Button).Any(Function(b) b.Text = "Save")).ToList()
                                       oDialog.Controls.OfType(Of ComboBox).Single(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.Text = sShownName).Text = oFile
                                       oDialog.Controls.OfType(Of Button).Single(Function(b) b.Text = "Save").PerformClick()
                                   Next
                               End Sub
        oSave.Start()
        Return oSave
    End Function
End Class
