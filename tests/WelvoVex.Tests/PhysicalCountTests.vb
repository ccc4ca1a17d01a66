Imports BMScommon
Imports Infragistics.Win.UltraWinGrid

''' <summary>Physical count: the tags of the chosen count, and a count sheet's counts transferred into PHYS_COUNT_TAG.</summary>
<Collection("App")>
Public Class PhysicalCountTests

    <Fact>
    Public Sub CountSheet_TransferUpdatesTheTagAndAddsOneForAnUntaggedPart()
        Dim oServer = StartSqlServerStandIn("phys_sql")
        Try
            Using oConnection As New SqlClient.SqlConnection("Data Source=" & oSERVER_NAME & ";Initial Catalog=DEMO;User ID=SYSADM;Password=SYSADM")
                oConnection.Open()
                Call New SqlClient.SqlCommand("INSERT INTO APPLICATION_GLOBAL (DBVERSION) VALUES ('7.1.2');" &
                    "INSERT INTO PHYSICAL_COUNT (ID, DESCRIPTION, START_DATE, STARTING_TAG_NO, EXTRA_TAGS_BLANK, TAGS_PER_GROUP, STATUS, LOCK_INVENTORY) VALUES ('PC1', 'YEAR END', '2026-12-01', 100, 0, 50, 'A', 'N');" &
                    "INSERT INTO PART (ID, DESCRIPTION) VALUES ('P1', 'BOLT'), ('P2', 'NUT');" &
                    "INSERT INTO LOCATION (ID, WAREHOUSE_ID) VALUES ('A1', 'MAIN');" &
                    "INSERT INTO PART_LOCATION (PART_ID, LOCATION_ID, WAREHOUSE_ID, QTY) VALUES ('P1', 'A1', 'MAIN', 5), ('P2', 'A1', 'MAIN', 3);" &
                    "INSERT INTO PHYS_COUNT_TAG (PHYS_COUNT_ID, TAG_NO, GROUP_NO, PART_ID, LOCATION_ID, WAREHOUSE_ID, STATUS) VALUES ('PC1', 100, 1, 'P1', 'A1', 'MAIN', 'A')", oConnection).ExecuteNonQuery()
            End Using
            ' A count sheet with a count for the tagged part P1 and for P2, which has no tag yet.
            Dim oFile = Path.Combine(TorsatraSharedData.ConfigFilesFolder, "Count_PC1.cnt")
            Dim oSheet As New PhysicalCountSheet With {.PhysCountId = "PC1", .CountOrRecount = "C", .WarehouseId = "MAIN", .CountSheetFileCompleteFileNameWithPath = oFile}
            oSheet.Lines.Add(New CountSheetLine With {.PhysCountId = "PC1", .LineNumber = 1, .PartId = "P1", .LocationId = "A1", .CountQty = 4, .CountUserId = "JDOE", .CountTime = Today})
            oSheet.Lines.Add(New CountSheetLine With {.PhysCountId = "PC1", .LineNumber = 2, .PartId = "P2", .LocationId = "A1", .CountQty = 2.5D, .CountUserId = "JDOE", .CountTime = Today})
            SharedXmlSerializerUtility.SaveToXml(Of PhysicalCountSheet)(oFile, oSheet)

            MODULE_4_ACTIVE = True
            Using oWatcher As New MessageBoxWatcher, oForm As New FPhysicalCount2, oOpenFile As New Timer With {.Interval = 200}
                ' The user picks the sheet in the open-file dialog: its name typed in "File name:", then Open.
                AddHandler oOpenFile.Tick, Sub()
                                               For Each oDialog In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Text = "Inventory Count Sheets").ToList()
                                                   oDialog.Controls.OfType(Of ComboBox).Single(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.Text = "").Text = oFile
                                                   oDialog.Controls.OfType(Of Button).Single(Function(b) b.Text = "Open").PerformClick()
                                               Next
                                           End Sub
                oOpenFile.Start()
                oForm.CMBO_DATABASES.DataSource = oDATABASE_NAMES_ARRAY
                oForm.CMBO_DATABASES.Text = oDATABASE_NAMES_ARRAY(0)
                oForm.Show()
                oWatcher.Pump()
                oForm.COMBO_PHYS_COUNT.Value = "PC1"
                Dim oTag = oForm.DGV_TAGS.Rows.Cast(Of UltraGridRow).Single()
                Assert.Equal("P1 BOLT", oTag.Cells("PART_ID").Value & " " & oTag.Cells("DESCRIPTION").Value)
                Assert.Equal(5D, CDec(oTag.Cells("QTY_ON_HAND").Value))

                oForm.BtnUploadCountSheets.PerformClick()
                oForm.BtnTransferCountsToVisual.PerformClick()
                oWatcher.Pump(300)

                Assert.Equal({"P1", "P2"}, oForm.DGV_TAGS.Rows.Cast(Of UltraGridRow).Select(Function(r) CStr(r.Cells("PART_ID").Value)))
                Assert.StartsWith("Tags were updated", oWatcher.Messages.Single())
                oForm.Close()
            End Using

            Dim oTags As New DataTable
            Call New SqlClient.SqlDataAdapter("SELECT TAG_NO, GROUP_NO, PART_ID, COUNT_QTY, COUNT_USER_ID, STATUS FROM PHYS_COUNT_TAG ORDER BY TAG_NO", "Data Source=" & oSERVER_NAME & ";Initial Catalog=DEMO;User ID=SYSADM;Password=SYSADM").Fill(oTags)
            Assert.Equal({"100|1|P1|4|JDOE|A", "101|1|P2|2.5|JDOE|A"}, oTags.Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray.Select(Function(v) If(TypeOf v Is Decimal, CDec(v).ToString("0.##"), CStr(v))))))
            ' The sheet keeps which lines reached their tag, so a second transfer resends none.
            Assert.Equal({"Ok", "Ok"}, SharedXmlSerializerUtility.LoadFromXml(Of PhysicalCountSheet)(oFile).Lines.Select(Function(l) l.UpdatedToTag))
        Finally
            MODULE_4_ACTIVE = False
            oServer.Kill()
            oServer.WaitForExit(5000)
        End Try
    End Sub

    <Fact>
    Public Sub CountSheet_OverTwoWarehouses_TransferCountsEachLineOnItsWarehousesTag()
        Dim oServer = StartSqlServerStandIn("phys_whse_sql")
        Try
            Using oConnection As New SqlClient.SqlConnection("Data Source=" & oSERVER_NAME & ";Initial Catalog=DEMO;User ID=SYSADM;Password=SYSADM")
                oConnection.Open()
                Call New SqlClient.SqlCommand("INSERT INTO APPLICATION_GLOBAL (DBVERSION) VALUES ('7.1.2');" &
                    "INSERT INTO PHYSICAL_COUNT (ID, DESCRIPTION, START_DATE, STARTING_TAG_NO, EXTRA_TAGS_BLANK, TAGS_PER_GROUP, STATUS, LOCK_INVENTORY) VALUES ('PC1', 'YEAR END', '2026-12-01', 100, 0, 50, 'A', 'N');" &
                    "INSERT INTO PART (ID, DESCRIPTION) VALUES ('P1', 'BOLT'), ('P2', 'NUT');" &
                    "INSERT INTO LOCATION (ID, WAREHOUSE_ID) VALUES ('A1', 'MAIN'), ('B1', 'EAST');" &
                    "INSERT INTO PART_LOCATION (PART_ID, LOCATION_ID, WAREHOUSE_ID, QTY) VALUES ('P1', 'A1', 'MAIN', 5), ('P2', 'B1', 'EAST', 3);" &
                    "INSERT INTO PHYS_COUNT_TAG (PHYS_COUNT_ID, TAG_NO, GROUP_NO, PART_ID, LOCATION_ID, WAREHOUSE_ID, STATUS) VALUES ('PC1', 100, 1, 'P1', 'A1', 'MAIN', 'A'), ('PC1', 101, 1, 'P2', 'B1', 'EAST', 'A')", oConnection).ExecuteNonQuery()
            End Using
            ' A count sheet made from both tags: the sheet takes the first line's warehouse, each line keeps its own.
            Dim oFile = Path.Combine(TorsatraSharedData.ConfigFilesFolder, "Count_PC1_Whses.cnt")
            Dim oSheet As New PhysicalCountSheet With {.PhysCountId = "PC1", .CountOrRecount = "C", .WarehouseId = "MAIN", .CountSheetFileCompleteFileNameWithPath = oFile}
            oSheet.Lines.Add(New CountSheetLine With {.PhysCountId = "PC1", .LineNumber = 1, .TagNumber = 100, .PartId = "P1", .WarehouseId = "MAIN", .LocationId = "A1", .CountQty = 4, .CountUserId = "JDOE", .CountTime = Today})
            oSheet.Lines.Add(New CountSheetLine With {.PhysCountId = "PC1", .LineNumber = 2, .TagNumber = 101, .PartId = "P2", .WarehouseId = "EAST", .LocationId = "B1", .CountQty = 2, .CountUserId = "JDOE", .CountTime = Today})
            SharedXmlSerializerUtility.SaveToXml(Of PhysicalCountSheet)(oFile, oSheet)

            MODULE_4_ACTIVE = True
            Using oWatcher As New MessageBoxWatcher, oForm As New FPhysicalCount2, oOpenFile As New Timer With {.Interval = 200}
                AddHandler oOpenFile.Tick, Sub()
                                               For Each oDialog In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Text = "Inventory Count Sheets").ToList()
                                                   oDialog.Controls.OfType(Of ComboBox).Single(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.Text = "").Text = oFile
                                                   oDialog.Controls.OfType(Of Button).Single(Function(b) b.Text = "Open").PerformClick()
                                               Next
                                           End Sub
                oOpenFile.Start()
                oForm.CMBO_DATABASES.DataSource = oDATABASE_NAMES_ARRAY
                oForm.CMBO_DATABASES.Text = oDATABASE_NAMES_ARRAY(0)
                oForm.Show()
                oWatcher.Pump()
                oForm.COMBO_PHYS_COUNT.Value = "PC1"
                oForm.BtnUploadCountSheets.PerformClick()
                oForm.BtnTransferCountsToVisual.PerformClick()
                oWatcher.Pump(300)
                Assert.StartsWith("Tags were updated", oWatcher.Messages.Single())
                oForm.Close()
            End Using

            Dim oTags As New DataTable
            Call New SqlClient.SqlDataAdapter("SELECT TAG_NO, WAREHOUSE_ID, PART_ID, COUNT_QTY FROM PHYS_COUNT_TAG ORDER BY TAG_NO", "Data Source=" & oSERVER_NAME & ";Initial Catalog=DEMO;User ID=SYSADM;Password=SYSADM").Fill(oTags)
            Assert.Equal({"100|MAIN|P1|4", "101|EAST|P2|2"}, oTags.Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray.Select(Function(v) If(TypeOf v Is Decimal, CDec(v).ToString("0.##"), Convert.ToString(v))))))
            Assert.Equal({"Ok", "Ok"}, SharedXmlSerializerUtility.LoadFromXml(Of PhysicalCountSheet)(oFile).Lines.Select(Function(l) l.UpdatedToTag))
        Finally
            MODULE_4_ACTIVE = False
            oServer.Kill()
            oServer.WaitForExit(5000)
        End Try
    End Sub
End Class

''' <summary>Reports: the .rdl files the user may run, run with the parameter given.</summary>
<Collection("App")>
Public Class ReportsTests

    <Fact>
    Public Sub PermittedReport_RunsItsQueryWithTheGivenParameter_OthersAreNotOffered()
        Dim oServer = StartSqlServerStandIn("reports_sql")
        Try
            Using oConnection As New SqlClient.SqlConnection("Data Source=" & oSERVER_NAME & ";Initial Catalog=DEMO;User ID=SYSADM;Password=SYSADM")
                oConnection.Open()
                Call New SqlClient.SqlCommand("INSERT INTO PART (ID, DESCRIPTION) VALUES ('P-1', 'BOLT M8'), ('P-2', 'NUT M8'), ('Q-1', 'WASHER')", oConnection).ExecuteNonQuery()
            End Using
            Directory.CreateDirectory(oRDL_FILES_FOR_REPORTS_MODULE_FOLDER_PATH)
            For Each oName In {"Parts", "Salaries"}
                File.WriteAllText(oRDL_FILES_FOR_REPORTS_MODULE_FOLDER_PATH & "\" & oName & ".rdl",
                    "<Report><DataSets><DataSet Name=""" & oName & "Set""><Query><CommandText>SELECT ID, DESCRIPTION FROM PART WHERE ID LIKE @PartFilter ORDER BY ID</CommandText></Query></DataSet></DataSets>" &
                    "<ReportParameters><ReportParameter Name=""PartFilter""><DataType>String</DataType><Prompt>Part</Prompt></ReportParameter></ReportParameters></Report>")
            Next
            ' The administrator lets JDOE run Parts only, as the report permissions screen saves it.
            Dim ds As New DsPermissions
            ds.ReportsPermissions.Rows.Add("JDOE", "Parts", GetListOfReportFilesInReportFolder().Single(Function(f) f.EndsWith("Parts.rdl")), "All")
            ds.ReportsPermissions.WriteXml(oREPORT_PERMISSIONS_FILE_WITH_PATH)
            USUARIO = "JDOE"
            oENABLE_PERMMSION_CTROL = True

            Using oWatcher As New MessageBoxWatcher, oForm As New F_Dashboard With {.oServerName = oSERVER_NAME, .oSysadmPws = oSYSADM_PSW, .DatabaseList = oDATABASE_NAMES_ARRAY.ToList, .ReportFilesList = GetListOfReportsThatCurrentUserCanRun()}
                oForm.Show()
                oWatcher.Pump()
                Assert.Equal({"Parts"}, oForm.CMBO_REPORTS.Items.Cast(Of Infragistics.Win.ValueListItem).Select(Function(i) i.DisplayText))
                oForm.CMBO_REPORTS.SelectedIndex = 0
                oForm.PanelParam.ClientArea.Controls.Find("PartFilter", True).Single().Text = "P-%"
                oForm.Btn_Refresh_Document_List.PerformClick()

                Dim oShown = CType(CType(oForm.Controls.Find("ReportViewer1", True)(0), Microsoft.Reporting.WinForms.ReportViewer).LocalReport.DataSources.Single(Function(d) d.Name = "PartsSet").Value, DataTable)
                Assert.Equal({"P-1", "P-2"}, oShown.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("ID"))))
                oForm.Close()
                Assert.Empty(oWatcher.Messages)
            End Using
        Finally
            USUARIO = "SYSADM"
            oENABLE_PERMMSION_CTROL = False
            File.Delete(oREPORT_PERMISSIONS_FILE_WITH_PATH)
            Directory.Delete(oRDL_FILES_FOR_REPORTS_MODULE_FOLDER_PATH, True)
            oServer.Kill()
            oServer.WaitForExit(5000)
        End Try
    End Sub
End Class
