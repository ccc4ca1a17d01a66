Imports Infragistics.Win.UltraWinGrid

''' <summary>Inventory balances per GL account and part on a posting date: a part stocked at two sites shows each site's amount with its quantity.</summary>
<Collection("App")>
Public Class GlTransDetailsTests

    <Fact>
    Public Sub PartAtTwoSitesWithEqualQuantities_ShowsARowPerSite()
        Dim oServer = StartSqlServerStandIn("gl_details_sql")
        Try
            Using oConnection As New SqlClient.SqlConnection("Data Source=" & oSERVER_NAME & ";Initial Catalog=DEMO;User ID=SYSADM;Password=SYSADM")
                oConnection.Open()
                Call New SqlClient.SqlCommand("INSERT INTO ACCOUNTING_ENTITY (ID, FUNCTIONAL_CURRENCY_ID, STATUS) VALUES ('E1', 'USD', 'A');" &
                    "INSERT INTO SITE (ID, ENTITY_ID, STATUS) VALUES ('S1', 'E1', 'A'), ('S2', 'E1', 'A');" &
                    "INSERT INTO ACCOUNT (ID, DESCRIPTION, TYPE) VALUES ('1200', 'INVENTORY', 'A');" &
                    "INSERT INTO PART (ID, DESCRIPTION, STOCK_UM) VALUES ('P1', 'BOLT', 'EA');" &
                    "INSERT INTO INVENTORY_BALANCE (PART_ID, SITE_ID, CURRENCY_ID, POSTING_DATE, QTY, MATERIAL_AMOUNT, LABOR_AMOUNT, BURDEN_AMOUNT, SERVICE_AMOUNT, MAT_GL_ACCT_ID, LAB_GL_ACCT_ID, BUR_GL_ACCT_ID, SER_GL_ACCT_ID) VALUES " &
                    "('P1', 'S1', 'USD', '2026-11-30', 5, 50, 0, 0, 0, '1200', '1200', '1200', '1200'), ('P1', 'S2', 'USD', '2026-11-30', 5, 60, 0, 0, 0, '1200', '1200', '1200', '1200')", oConnection).ExecuteNonQuery()
            End Using

            ' As the inventory window opens it for all accounts and all sites ("%") of a database from version 709 on.
            Using oWatcher As New MessageBoxWatcher, oForm As New FGLtransDetails With {
                    .oCONEXSTRING_SYSADM_GL_TRANS_DETAILS = "Data Source=" & oSERVER_NAME & ";Initial Catalog=DEMO;User ID=SYSADM;Password=" & oSYSADM_PSW,
                    .oDB_VERSION = 712, .oGL_ACCOUNT = "%", .oSITE_ID = "%", .oPOSTING_DATE = New Date(2026, 11, 30)}
                oForm.Show()
                oWatcher.Pump()

                Assert.Equal({"1200|P1|50|5", "1200|P1|60|5"},
                             oForm.DGV_GL_TRANS_DETAILS.Rows.Cast(Of UltraGridRow).Select(Function(r) String.Join("|", {"Account", "Part", "Material", "Qty"}.Select(Function(k) If(TypeOf r.Cells(k).Value Is Decimal, CDec(r.Cells(k).Value).ToString("0.##"), Convert.ToString(r.Cells(k).Value))))).OrderBy(Function(s) s))
                Assert.Empty(oWatcher.Messages)
                oForm.Close()
            End Using
        Finally
            oServer.Kill()
            oServer.WaitForExit(5000)
        End Try
    End Sub
End Class
