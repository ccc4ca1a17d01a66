Imports Infragistics.Win.UltraWinGrid

''' <summary>Physical count: the count the user chose stays chosen when the screen refills its list of counts.</summary>
<Collection("App")>
Public Class PhysicalCountChoiceTests

    <Fact>
    Public Sub ChosenCount_ShowsItsTags_AndStaysChosenAfterRefresh()
        Dim oServer = StartSqlServerStandIn("phys_choice_sql")
        Try
            Using oConnection As New SqlClient.SqlConnection("Data Source=" & oSERVER_NAME & ";Initial Catalog=DEMO;User ID=SYSADM;Password=SYSADM")
                oConnection.Open()
                Call New SqlClient.SqlCommand("INSERT INTO APPLICATION_GLOBAL (DBVERSION) VALUES ('7.1.2');" &
                    "INSERT INTO PHYSICAL_COUNT (ID, DESCRIPTION, START_DATE, STARTING_TAG_NO, EXTRA_TAGS_BLANK, TAGS_PER_GROUP, STATUS, LOCK_INVENTORY) VALUES ('PC25', 'YEAR END 2025', '2025-12-01', 100, 0, 50, 'A', 'N'), ('PC26', 'YEAR END 2026', '2026-12-01', 200, 0, 50, 'A', 'N');" &
                    "INSERT INTO PART (ID, DESCRIPTION) VALUES ('P1', 'BOLT'), ('P2', 'NUT');" &
                    "INSERT INTO LOCATION (ID, WAREHOUSE_ID) VALUES ('A1', 'MAIN');" &
                    "INSERT INTO PART_LOCATION (PART_ID, LOCATION_ID, WAREHOUSE_ID, QTY) VALUES ('P1', 'A1', 'MAIN', 5), ('P2', 'A1', 'MAIN', 3);" &
                    "INSERT INTO PHYS_COUNT_TAG (PHYS_COUNT_ID, TAG_NO, GROUP_NO, PART_ID, LOCATION_ID, WAREHOUSE_ID, STATUS) VALUES ('PC25', 100, 1, 'P1', 'A1', 'MAIN', 'A'), ('PC26', 200, 1, 'P2', 'A1', 'MAIN', 'A')", oConnection).ExecuteNonQuery()
            End Using

            MODULE_4_ACTIVE = True
            Using oWatcher As New MessageBoxWatcher, oForm As New FPhysicalCount2
                oForm.CMBO_DATABASES.DataSource = oDATABASE_NAMES_ARRAY
                oForm.CMBO_DATABASES.Text = oDATABASE_NAMES_ARRAY(0)
                oForm.Show()
                oWatcher.Pump()
                oForm.COMBO_PHYS_COUNT.Value = "PC26"
                Assert.Equal("Physical Count Tags (1)", oForm.LblTagsCount.Text)
                Assert.Equal("P2", oForm.DGV_TAGS.Rows.Cast(Of UltraGridRow).Single().Cells("PART_ID").Value)

                ' Refresh and transfer refill the list of counts; the chosen count stays chosen.
                oForm.BtnRefreshTags.PerformClick()
                oForm.BtnTransferCountsToVisual.PerformClick()
                oWatcher.Pump(300)
                Assert.Equal("P2", oForm.DGV_TAGS.Rows.Cast(Of UltraGridRow).Single().Cells("PART_ID").Value)
                Assert.Equal("Please select a count sheet and try again...", oWatcher.Messages.Single())
                oForm.Close()
            End Using
        Finally
            MODULE_4_ACTIVE = False
            oServer.Kill()
            oServer.WaitForExit(5000)
        End Try
    End Sub
End Class
