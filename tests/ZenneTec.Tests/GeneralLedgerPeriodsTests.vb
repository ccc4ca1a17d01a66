Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports ZenneTec

''' <summary>General ledger: the database and period pickers hosted in the ribbon's tools choose a database and a start and an end period apart.</summary>
<Collection("program")>
Public Class GeneralLedgerPeriodsTests
    Private ReadOnly oFixture As ProgramFixture

    Public Sub New(oFixture As ProgramFixture)
        Me.oFixture = oFixture
    End Sub

    <Fact>
    Public Sub GeneralLedger_ShowsTheBatchesFromTheStartPeriodToTheEndPeriod()
        oFixture.RunSql("GLRANGE", "INSERT INTO ACCOUNT_PERIOD (ACCT_YEAR, ACCT_PERIOD, STATUS, BEGIN_DATE, END_DATE) VALUES (2024, 1, 'O', '2024-01-01', '2024-01-31'), (2024, 2, 'O', '2024-02-01', '2024-02-29'), (2024, 3, 'O', '2024-03-01', '2024-03-31')",
                        "INSERT INTO ENTITY (ID) VALUES ('E1')",
                        "INSERT INTO CURRENCY (ID, TRACKING_CURRENCY) VALUES ('USD', 'Y')",
                        "INSERT INTO ACCOUNT (ID, DESCRIPTION, TYPE, ACTIVE_FLAG) VALUES ('1000', 'Cash', 'A', 'Y')",
                        "INSERT INTO JOURNAL (ENTITY_ID, CURRENCY_ID, ACCT_YEAR, ACCT_PERIOD, ACCOUNT_ID, BATCH_ID) VALUES ('E1', 'USD', 2024, 1, '1000', 'B1'), ('E1', 'USD', 2024, 2, '1000', 'B2'), ('E1', 'USD', 2024, 3, '1000', 'B3')",
                        "INSERT INTO GJ (ID, DESCRIPTION) VALUES ('GJ1', 'Rent Jan'), ('GJ2', 'Rent Feb'), ('GJ3', 'Rent Mar')",
                        "INSERT INTO GJ_DIST (GJ_ID, BATCH_ID, GL_ACCOUNT_ID, CURRENCY_ID, AMOUNT, AMOUNT_TYPE, POSTING_STATUS) VALUES ('GJ1', 'B1', '1000', 'USD', 10, 'DR', 'P'), ('GJ2', 'B2', '1000', 'USD', 20, 'DR', 'P'), ('GJ3', 'B3', '1000', 'USD', 30, 'DR', 'P')")
        Module1.AppSettings.MainAppSettings.SqlDatabaseNamesArray = "ERPDB,GLRANGE"
        Try
            Using oForm As New FGeneralLedger
                ProgramFixture.AnswerMessageBoxes(Sub() oForm.Show())
                ' The user opens the ribbon tab of the database picker: it shows at its own height, and there they choose the database.
                Dim oTab = oForm.Controls.Find("Ribbon", True).Cast(Of MenuStrip).Single().Items.Cast(Of ToolStripMenuItem).Single(Function(t) t.DropDownItems.ContainsKey("ContCtrolDatabase"))
                oTab.ShowDropDown()
                Assert.Equal(73, oForm.PanelDatabase.Height)
                Assert.True(oForm.CMBO_DATABASES.Parent.ClientRectangle.Contains(oForm.CMBO_DATABASES.Bounds))
                ProgramFixture.AnswerMessageBoxes(Sub() oForm.CMBO_DATABASES.Text = "GLRANGE")
                oTab.HideDropDown()
                ' The pickers as the ribbon shows them: the panel of the "CtrolContDates" tool.
                Dim oDates = oForm.Controls.Find("Ribbon", True).Cast(Of MenuStrip).Single().Items.Cast(Of ToolStripMenuItem).SelectMany(Function(t) t.DropDownItems.Cast(Of ToolStripItem)).
                    Select(Function(i) i.Tag).OfType(Of ControlContainerTool).First(Function(t) t.Key = "CtrolContDates").Control
                Dim oStart = CType(oDates.Controls.Find("CMBO_START_DATE", True).Single(), UltraCombo)
                Dim oEnd = CType(oDates.Controls.Find("CMBO_END_DATE", True).Single(), UltraCombo)
                oStart.Value = New Date(2024, 2, 1)
                oEnd.Value = New Date(2024, 3, 31)
                Dim oMessages = ProgramFixture.ClickTool(oForm, "Refresh", Function() oForm.UltraTabControl1.Tabs("Details").Text = "Details (2)")

                Assert.True(oMessages.Count = 0, String.Join(" | ", oMessages))
                Assert.Equal({"GJ2", "GJ3"}, oForm.DsGL.DETAILS.Select(Function(d) d.DOC_ID).OrderBy(Function(s) s))
            End Using
        Finally
            Module1.AppSettings.MainAppSettings.SqlDatabaseNamesArray = "ERPDB"
        End Try
    End Sub
End Class
