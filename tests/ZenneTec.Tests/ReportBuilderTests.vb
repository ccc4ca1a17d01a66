Imports ZenneTec

<Collection("program")>
Public Class ReportBuilderTests
    Private ReadOnly oFixture As ProgramFixture

    Public Sub New(oFixture As ProgramFixture)
        Me.oFixture = oFixture
    End Sub

    <Fact>
    Public Sub ReportBuilder_SavesTheNewBalanceSheetWithItsGroupAndAccount()
        oFixture.RunSql("RBDB", "INSERT INTO ACCOUNT (ID, DESCRIPTION, TYPE, SUMMARY_ACCOUNT, PARENT_ACCT_ID, ACTIVE_FLAG) VALUES ('1000', 'Current assets', 'A', 'Y', NULL, 'Y'), ('1100', 'Petty cash', 'A', 'N', '1000', 'Y')")
        Dim oMessages As List(Of String)
        Using oForm As New FReportBuilder
            oForm.CMBO_DATABASES.DataSource = {"RBDB"}
            oForm.CMBO_DATABASES.Text = "RBDB"
            oMessages = ProgramFixture.AnswerMessageBoxes(Sub() oForm.Show(), "FReportsList")
            ProgramFixture.ClickTool(oForm, "New BS", Function() True)
            oForm.TREE_CUSTOM.Nodes(0).Cells("oTEXT").Value = "Cash position"
            oForm.TREE_CUSTOM.ActiveNode = oForm.TREE_CUSTOM.Nodes(0)
            oMessages.AddRange(ProgramFixture.AnswerMessageBoxes(Sub()
                                                                     oForm.ADD_GROUP.PerformClick()
                                                                     oForm.TREE_COA.ActiveNode = oForm.TREE_COA.GetNodeByKey("1100")
                                                                     oForm.Btn_Copy_Selected_Acc_To_CustomTree.PerformClick()
                                                                 End Sub))
            oMessages.AddRange(ProgramFixture.ClickTool(oForm, "Save", Function() True))
        End Using

        Assert.True(oMessages.SequenceEqual({"Changes saved."}), String.Join(" | ", oMessages))
        Dim oSaved As New BravoBex.FinBoard.TorsatraFinancialReportsCollection
        oSaved.LoadReports(Module1.oREPORTS_FILE_WITH_PATH_2018)
        Dim oReport = oSaved.ReportDefinitions.Single(Function(r) r.Title = "Cash position")
        Assert.Equal("Balance Sheet", oReport.ReportTypeStr)
        Assert.Equal({oReport.ReportId & "||Balance Sheet|ADD", "New Custom Group|" & oReport.ReportId & "|Custom Group|ADD", "1100|New Custom Group|A|ADD"},
                     oReport.Lines.Select(Function(l) String.Join("|", l.NodeKey, l.ParentNodeKey, l.NodeType, l.AddOrSubstract)))
    End Sub

    <Fact>
    Public Sub ReportBuilder_MovesTheActiveLineUpAndDownAmongItsSiblings()
        oFixture.RunSql("RBMOVE", "INSERT INTO ACCOUNT (ID, DESCRIPTION, TYPE, SUMMARY_ACCOUNT, PARENT_ACCT_ID, ACTIVE_FLAG) VALUES ('1000', 'Current assets', 'A', 'Y', NULL, 'Y'), ('1100', 'Petty cash', 'A', 'N', '1000', 'Y'), ('1200', 'Bank', 'A', 'N', '1000', 'Y')")
        Using oForm As New FReportBuilder
            oForm.CMBO_DATABASES.DataSource = {"RBMOVE"}
            oForm.CMBO_DATABASES.Text = "RBMOVE"
            ProgramFixture.AnswerMessageBoxes(Sub() oForm.Show(), "FReportsList")
            ProgramFixture.ClickTool(oForm, "New BS", Function() True)
            oForm.TREE_CUSTOM.ActiveNode = oForm.TREE_CUSTOM.Nodes(0)
            Dim oMessages = ProgramFixture.AnswerMessageBoxes(Sub()
                                                                  oForm.ADD_GROUP.PerformClick()
                                                                  For Each sAccount In {"1100", "1200"}
                                                                      oForm.TREE_COA.ActiveNode = oForm.TREE_COA.GetNodeByKey(sAccount)
                                                                      oForm.Btn_Copy_Selected_Acc_To_CustomTree.PerformClick()
                                                                  Next
                                                              End Sub)
            Dim oGroup = oForm.TREE_CUSTOM.Nodes(0).Nodes(0)
            Dim Order = Function() String.Join(",", oGroup.Nodes.Select(Function(n) n.Key))
            Assert.Equal("1100,1200", Order())

            oForm.TREE_CUSTOM.ActiveNode = oGroup.Nodes(1)
            oMessages.AddRange(ProgramFixture.AnswerMessageBoxes(Sub() oForm.MOVE_NODE_UP.PerformClick()))
            Assert.Equal("1200,1100", Order())
            oMessages.AddRange(ProgramFixture.AnswerMessageBoxes(Sub() oForm.MOVE_NODE_DOWN.PerformClick()))
            Assert.Equal("1100,1200", Order())
            Assert.Empty(oMessages)
        End Using
    End Sub

    Private Shared Sub AddReports(ParamArray oIdsAndTitles As String())
        For i = 0 To oIdsAndTitles.Length - 1 Step 2
            Dim oReport As New BravoBex.FinBoard.TorsatraFinancialReport With {.ReportId = oIdsAndTitles(i), .Title = oIdsAndTitles(i + 1), .ReportTypeStr = "Balance Sheet"}
            oReport.Lines.Add(New BravoBex.FinBoard.TorsatraFinancialReportLine With {.NodeKey = oReport.ReportId, .NodeType = "Balance Sheet", .NodeText = oReport.Title, .AddOrSubstract = "Add"})
            oReport.Lines.Add(New BravoBex.FinBoard.TorsatraFinancialReportLine With {.NodeKey = "Cash " & oReport.ReportId, .ParentNodeKey = oReport.ReportId, .NodeType = "Custom Group", .NodeText = "Cash", .AddOrSubstract = "Add"})
            Module1.oTorsatraFinancialReportList.AddOrUpdateReportToList(oReport)
        Next
    End Sub

    Private Shared Function ListedIds(oList As FReportsList, sPrefix As String) As IEnumerable(Of String)
        Return oList.DGV_REPORTS.Rows.Select(Function(r) CStr(r.Cells("ReportId").Value)).Where(Function(id) id.StartsWith(sPrefix)).OrderBy(Function(id) id).ToList()
    End Function

    <Fact>
    Public Sub ReportsList_DeletesADefinitionAndDuplicatesOneIntoTheBuilder()
        ' Loaded as the program starts: the stand-in grids of lists that other tests closed stay bound to the old list.
        Module1.oTorsatraFinancialReportList.LoadReports(Module1.oREPORTS_FILE_WITH_PATH_2018)
        AddReports("RL_1", "List one", "RL_2", "List two")
        Using oList As New FReportsList With {.oFReportsListCalledFrom = FReportsListCalledFrom.ReportBuilder}
            Dim oMessages = ProgramFixture.AnswerMessageBoxes(Sub() oList.Show())
            Assert.Equal({"RL_1", "RL_2"}, ListedIds(oList, "RL_"))
            Assert.Equal({"BS", "IS", "TB"}, ListedIds(oList, "").Where(Function(id) id.Length = 2))
            ' The user picks the row by its title cell (the stand-in grid activates a row only through a visible cell).
            oList.DGV_REPORTS.ActiveCell = oList.DGV_REPORTS.Rows.Single(Function(r) CStr(r.Cells("ReportId").Value) = "RL_2").Cells("Title")
            oMessages.AddRange(ProgramFixture.AnswerMessageBoxes(DialogResult.Yes, Sub() oList.Btn_DELETE_SELECTED_REPORT.PerformClick()))
            Assert.Equal("Report List two deleted...", oMessages.Last())
        End Using
        Dim oSaved As New BravoBex.FinBoard.TorsatraFinancialReportsCollection
        oSaved.LoadReports(Module1.oREPORTS_FILE_WITH_PATH_2018)
        Assert.Equal({"RL_1"}, oSaved.ReportDefinitions.Select(Function(r) r.ReportId).Where(Function(id) id.StartsWith("RL_")))

        Using oBuilder As New FReportBuilder With {.oFinBoardHelper = New FinBoardHelper}
            Dim oList As New FReportsList With {.AuxFReportBuilder = oBuilder, .oFReportsListCalledFrom = FReportsListCalledFrom.ReportBuilder}
            ProgramFixture.AnswerMessageBoxes(Sub() oList.Show())
            oList.DGV_REPORTS.ActiveCell = oList.DGV_REPORTS.Rows.Single(Function(r) CStr(r.Cells("ReportId").Value) = "RL_1").Cells("Title")
            Dim oMessages = ProgramFixture.AnswerMessageBoxes(Sub() oList.Btn_DUPLICATE_SELECTED_REPORT.PerformClick())

            Assert.True(oMessages.SequenceEqual({"Report successfully duplicated." & vbCrLf & "Remember to save it if you want to preserve it."}), String.Join(" | ", oMessages))
            Dim oRoot = oBuilder.TREE_CUSTOM.Nodes(0)
            Assert.Equal({"", "List one - Copy", "Cash RL_1"}, {oRoot.Key, CStr(oRoot.Cells("oTEXT").Value), oRoot.Nodes(0).Key})
        End Using
    End Sub

    <Fact>
    Public Sub ReportsList_KeepsTheBuilderTreeWhenAStandardReportCannotBeDuplicated()
        Module1.oTorsatraFinancialReportList.LoadReports(Module1.oREPORTS_FILE_WITH_PATH_2018)
        AddReports("RK_1", "Work in progress")
        Using oBuilder As New FReportBuilder With {.oFinBoardHelper = New FinBoardHelper}
            oBuilder.TREE_CUSTOM.oTorsatraFinancialReport = Module1.oTorsatraFinancialReportList.ReportDefinitions.Single(Function(r) r.ReportId = "RK_1")
            oBuilder.oFinBoardHelper.BuildCustomTreeFromCustomObject2018(oBuilder.TREE_CUSTOM, Nothing)
            Dim oList As New FReportsList With {.AuxFReportBuilder = oBuilder, .oFReportsListCalledFrom = FReportsListCalledFrom.ReportBuilder}
            ProgramFixture.AnswerMessageBoxes(Sub() oList.Show())
            oList.DGV_REPORTS.ActiveCell = oList.DGV_REPORTS.Rows.Single(Function(r) CStr(r.Cells("ReportId").Value) = "BS").Cells("Title")
            Dim oMessages = ProgramFixture.AnswerMessageBoxes(Sub() oList.Btn_DUPLICATE_SELECTED_REPORT.PerformClick())
            oList.Close()

            Assert.True(oMessages.SequenceEqual({"The report you selected is standard And cannot be modified."}), String.Join(" | ", oMessages))
            Assert.Equal({"RK_1", "Cash RK_1"}, {oBuilder.TREE_CUSTOM.Nodes(0).Key, oBuilder.TREE_CUSTOM.Nodes(0).Nodes(0).Key})
        End Using
    End Sub

    <Fact>
    Public Sub ReportsList_ShowsAFinBoardUserOnlyTheReportsAssignedToHim()
        AddReports("RP_1", "Mine", "RP_2", "Not mine")
        Dim oPermissions As New DsPermissions
        If File.Exists(Module1.oREPORT_PERMISSIONS_FILE_WITH_PATH) Then oPermissions.REPORTS_PERMISSION_CTROL.ReadXml(Module1.oREPORT_PERMISSIONS_FILE_WITH_PATH)
        oPermissions.REPORTS_PERMISSION_CTROL.AddREPORTS_PERMISSION_CTROLRow("All", "RP_1", "JLIST")
        oPermissions.REPORTS_PERMISSION_CTROL.WriteXml(Module1.oREPORT_PERMISSIONS_FILE_WITH_PATH)

        For Each oUser In {({"JLIST", "RP_1"}), ({"SYSADM", "RP_1 RP_2"})}
            Module1.USUARIO = oUser(0)
            Try
                Using oList As New FReportsList With {.oFReportsListCalledFrom = FReportsListCalledFrom.FinBoard}
                    Dim oMessages = ProgramFixture.AnswerMessageBoxes(Sub() oList.Show())
                    Assert.True(oMessages.Count = 0, String.Join(" | ", oMessages))
                    Assert.Equal(oUser(1), String.Join(" ", ListedIds(oList, "RP_")))
                End Using
            Finally
                Module1.USUARIO = "SYSADM"
            End Try
        Next
    End Sub

    <Fact>
    Public Sub DrillDownDetails_ListsThePostedLinesOfTheAccountInThePeriod()
        oFixture.RunSql("DDDB", "INSERT INTO ACCOUNT (ID, DESCRIPTION, TYPE, ACTIVE_FLAG) VALUES ('1000', 'Cash', 'A', 'Y'), ('4000', 'Sales', 'R', 'Y')",
                        "INSERT INTO JOURNAL (ENTITY_ID, CURRENCY_ID, ACCT_YEAR, ACCT_PERIOD, ACCOUNT_ID, BATCH_ID) VALUES ('E1', 'USD', 2024, 3, '1000', 'B7'), ('E1', 'USD', 2024, 3, '4000', 'B7'), ('E1', 'USD', 2024, 4, '1000', 'B8')",
                        "INSERT INTO GJ (ID, DESCRIPTION) VALUES ('GJ21', 'Rent'), ('GJ22', 'Later')",
                        "INSERT INTO GJ_DIST (GJ_ID, BATCH_ID, GL_ACCOUNT_ID, CURRENCY_ID, AMOUNT, AMOUNT_TYPE, POSTING_STATUS) VALUES ('GJ21', 'B7', '1000', 'USD', 120, 'CR', 'P'), ('GJ21', 'B7', '4000', 'USD', 120, 'DR', 'P'), ('GJ22', 'B8', '1000', 'USD', 50, 'DR', 'P')")
        ' As UC_CustomTree opens it on a double-click of the March cell of account 1000.
        Using oForm As New FDrillDownDetails With {.oCSTRING_DRILL_DOWN_DETAILS = oFixture.ConnectionString("DDDB"), .oENTITY_ID = "E1", .oCURRENCY_ID = "USD", .oACCT_YEAR = 2024, .oACCT_PERIOD = 3,
                                                   .oACCOUNT_ID = "1000", .oACCOUNT_ID_STRING = "1000 - Cash", .oACCT_PERIOD_STRING = "Mar", .oRUN_FOR_YTD = False}
            oForm.oCUT_OFF_MONTH = oForm.oACCT_PERIOD
            oForm.SelectedSitesForInClauseSql = ""
            Dim oMessages = ProgramFixture.AnswerMessageBoxes(Sub() oForm.Show())

            Assert.True(oMessages.Count = 0, String.Join(" | ", oMessages))
            Dim oLine = oForm.DGV_DETAILS_DRILL_DOWN.Rows.Single()
            Assert.Equal({"General Journal", "GJ21", "CR", "-1"}, {oLine.Cells("BATCH_TYPE").Value, oLine.Cells("DOC_ID").Value, oLine.Cells("AMOUNT_TYPE").Value, CStr(oLine.Cells("oSIGN").Value)})
            Assert.Equal(120D, CDec(oLine.Cells("AMOUNT").Value))
            Assert.Contains("Period: Mar", oForm.LBL_REF.Text)
        End Using
    End Sub

    <Fact>
    Public Sub DrillDownDetails_ListsTheLinesOfABatchPostedInTwoPeriodsOfTheRangeOnce()
        oFixture.RunSql("DDDB2", "INSERT INTO ACCOUNT (ID, DESCRIPTION, TYPE, ACTIVE_FLAG) VALUES ('1000', 'Cash', 'A', 'Y')",
                        "INSERT INTO JOURNAL (ENTITY_ID, CURRENCY_ID, ACCT_YEAR, ACCT_PERIOD, ACCOUNT_ID, BATCH_ID) VALUES ('E1', 'USD', 2024, 1, '1000', 'B9'), ('E1', 'USD', 2024, 2, '1000', 'B9')",
                        "INSERT INTO GJ (ID, DESCRIPTION) VALUES ('GJ31', 'Rent'), ('GJ32', 'Rent')",
                        "INSERT INTO GJ_DIST (GJ_ID, BATCH_ID, GL_ACCOUNT_ID, CURRENCY_ID, AMOUNT, AMOUNT_TYPE, POSTING_STATUS) VALUES ('GJ31', 'B9', '1000', 'USD', 70, 'DR', 'P'), ('GJ32', 'B9', '1000', 'USD', 30, 'DR', 'P')")
        ' The account's year to date up to February, as UC_CustomTree opens it for a YTD cell.
        Using oForm As New FDrillDownDetails With {.oCSTRING_DRILL_DOWN_DETAILS = oFixture.ConnectionString("DDDB2"), .oENTITY_ID = "E1", .oCURRENCY_ID = "USD", .oACCT_YEAR = 2024, .oACCT_PERIOD = 1,
                                                   .oCUT_OFF_MONTH = 2, .oACCOUNT_ID = "1000", .oACCOUNT_ID_STRING = "1000 - Cash", .oACCT_PERIOD_STRING = "Jan", .oRUN_FOR_YTD = True}
            oForm.SelectedSitesForInClauseSql = ""
            Dim oMessages = ProgramFixture.AnswerMessageBoxes(Sub() oForm.Show())

            Assert.True(oMessages.Count = 0, String.Join(" | ", oMessages))
            Assert.Equal({"GJ31 70", "GJ32 30"}, oForm.DGV_DETAILS_DRILL_DOWN.Rows.Select(Function(r) r.Cells("DOC_ID").Value & " " & CDec(r.Cells("AMOUNT").Value).ToString("0")).OrderBy(Function(s) s))
        End Using
    End Sub
End Class
