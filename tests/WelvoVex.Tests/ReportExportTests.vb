Imports ClosedXML.Excel

''' <summary>The Reports screen: a report run on the ERP rows and exported as "xls" gives a workbook with those rows.</summary>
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

            Using oWatcher As New MessageBoxWatcher, oSave As New Timer With {.Interval = 200},
                  oForm As New F_Dashboard With {.oServerName = oSERVER_NAME, .oSysadmPws = oSYSADM_PSW, .DatabaseList = oDATABASE_NAMES_ARRAY.ToList, .ReportFilesList = GetListOfReportsThatCurrentUserCanRun()}
                ' The user types the file's full path in the save dialog's "File name:" and saves.
                AddHandler oSave.Tick, Sub()
                                           For Each oDialog In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Controls.OfType(Of Button).Any(Function(b) b.Text = "Save")).ToList()
                                               oDialog.Controls.OfType(Of ComboBox).Single(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.Text = "Parts.xls").Text = oFile
                                               oDialog.Controls.OfType(Of Button).Single(Function(b) b.Text = "Save").PerformClick()
                                           Next
                                       End Sub
                oSave.Start()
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
End Class
