Imports ZenneTec

<Collection("program")>
Public Class ZenneTecTests
    Private ReadOnly oFixture As ProgramFixture

    Public Sub New(oFixture As ProgramFixture)
        Me.oFixture = oFixture
    End Sub

    <Fact>
    Public Sub HasPermissionToAccessModule_FollowsTheModulesPermissionsFile()
        Dim ds As New DsPermissionsModules
        Dim oRow = ds.MODULES_PERMISSION_CTROL.NewMODULES_PERMISSION_CTROLRow
        oRow._MODULE = "Report Builder"
        oRow.USER_ID = "JDOE"
        ds.MODULES_PERMISSION_CTROL.AddMODULES_PERMISSION_CTROLRow(oRow)
        ds.MODULES_PERMISSION_CTROL.WriteXml(Module1.oMODULES_PERMISSIONS_FILE_WITH_PATH)

        Assert.True(Module1.HAS_PERMISSION_TO_ACCESS_MODULE("Report Builder", "jdoe"))
        Assert.False(Module1.HAS_PERMISSION_TO_ACCESS_MODULE("General Ledger", "JDOE"))
        Assert.True(Module1.HAS_PERMISSION_TO_ACCESS_MODULE("General Ledger", "sysadm"))
    End Sub

    <Fact>
    Public Sub LicenceCheck_RefusesTheLicenseIdAndEnablesNoModule()
        Dim oTexts = ProgramFixture.AnswerMessageBoxes(Sub() Module1.Activation_Step_02_GetRentalActivationKeyFromCloud("0000-TEST", True, "S"))

        Assert.StartsWith("License Id / Trial Key is not valid.", oTexts.Single())
        Assert.False(Module1.MODULE_0_ACTIVE OrElse Module1.MODULE_1_ACTIVE OrElse Module1.MODULE_5_ACTIVE)
    End Sub

    <Fact>
    Public Sub ConsolidatorMapping_MapsTheLoadedAccountsAndSavesThem()
        oFixture.RunSql("ERPDB", "INSERT INTO ACCOUNT (ID, DESCRIPTION, TYPE, SUMMARY_ACCOUNT, ACTIVE_FLAG) VALUES ('1000', 'Cash', 'A', 'N', 'Y'), ('2000', 'Loans', 'L', 'N', 'Y')")
        Dim oDefinition As New MappingDefiniton With {.MasterDB = "ERPDB", .MappedDB = "ERPDB", .MappedEntityId = "E1", .MappedCurrencyId = "USD", .MappedFriendlyName = "Plant B"}
        oDefinition.AccountMappings.Add(New AccountMapping With {.MasterAccountId = "1000", .MappedAccountId = "B-1000", .MappedAccountDescription = "Cash B"})

        Dim oMessages As List(Of String)
        Using oForm As New Form, oMapper As New UC_AccountMapper With {.oCurrentMappingDefinition = oDefinition}
            oForm.Controls.Add(oMapper)
            oMessages = ProgramFixture.AnswerMessageBoxes(Sub()
                                                  oForm.Show()
                                                  oMapper.UpdateUIFromMappingDefiniton()
                                                  oMapper.UpdateMappingDefinitonFromUI()
                                              End Sub)
        End Using

        Assert.True(oDefinition.IsMappingWellDefined, String.Join(" | ", oMessages))
        Dim oMapping = oDefinition.AccountMappings.Single()
        Assert.Equal({"1000", "B-1000", "Cash B"}, {oMapping.MasterAccountId, oMapping.MappedAccountId, oMapping.MappedAccountDescription})
    End Sub

    <Fact>
    Public Sub ReportDefinition_BuildsItsTreeFromTheAccountsAndGroups()
        Dim oHelper As New FinBoardHelper
        For Each oAccount In {({"1000", "Cash", "A", "Y"}), ({"2000", "Loans", "L", "N"})}
            Dim oRow = oHelper.AccountTable.NewACCOUNTRow
            oRow.ID = oAccount(0) : oRow.DESCRIPTION = oAccount(1) : oRow.TYPE = oAccount(2) : oRow.ACTIVE_FLAG = oAccount(3) : oRow.SUMMARY_ACCOUNT = "N"
            oHelper.AccountTable.AddACCOUNTRow(oRow)
        Next
        Module1.oPUBLIC_TABLE_ACC_GROUP.Clear()
        Dim oGroupRow = Module1.oPUBLIC_TABLE_ACC_GROUP.NewACC_GROUPRow
        oGroupRow.DATABASE = "*" : oGroupRow.GROUP_ID = "GRP_001" : oGroupRow.GROUP_LABEL = "Debt" : oGroupRow.ACCOUNT_ID = "2000" : oGroupRow.ADD_OR_SUBTRACT = "SUBTRACT"
        Module1.oPUBLIC_TABLE_ACC_GROUP.AddACC_GROUPRow(oGroupRow)
        Dim oReport As New BravoBex.FinBoard.TorsatraFinancialReport With {.ReportId = "RPT_001", .Title = "Net cash", .ReportTypeStr = "Balance Sheet"}
        For Each oLine In {({"RPT_001", Nothing, "Balance Sheet", "Add"}), ({"CASH", "RPT_001", "Custom Group", "Add"}), ({"1000", "CASH", "A", "Add"}), ({"GRP_001", "CASH", "Account Group", "Subtract"})}
            oReport.Lines.Add(New BravoBex.FinBoard.TorsatraFinancialReportLine With {.NodeKey = oLine(0), .ParentNodeKey = oLine(1), .NodeType = oLine(2), .NodeText = oLine(0), .AddOrSubstract = oLine(3)})
        Next

        Dim oTree As MyTree = New FReportBuilder().TREE_CUSTOM
        oTree.oTorsatraFinancialReport = oReport
        oHelper.BuildCustomTreeFromCustomObject2018(oTree, Nothing)

        Assert.Equal(MyTree.TreeTypeEnum.BalanceSheetTree, oTree.TreeType)
        Assert.Equal("1000 - Cash", oTree.GetNodeByKey("1000").Cells("oTEXT").Value)
        Assert.Equal("Debt", oTree.GetNodeByKey("GRP_001").Cells("oTEXT").Value)
        Dim oLoans = CType(oTree.GetNodeByKey("2000"), MyTreeNode)
        Assert.Equal({"GRP_001", "2000 - Loans"}, {oLoans.Parent.Key, CStr(oLoans.Cells("oTEXT").Value)})
        Assert.Equal(MyTreeNode.NodeSignEnum.Subtract, oLoans.NodeSign)
        Assert.False(oLoans.IsAccountActive)
    End Sub

    <Fact>
    Public Sub GeneralLedgerProcessor_LoadsBatchesDetailsAndBalances()
        oFixture.RunSql("GLDB", "INSERT INTO ACCOUNT (ID, DESCRIPTION, TYPE, ACTIVE_FLAG) VALUES ('1000', 'Cash', 'A', 'Y'), ('4000', 'Sales', 'R', 'Y')",
                        "INSERT INTO ACCOUNT_BALANCE (ENTITY_ID, CURRENCY_ID, ACCT_YEAR, ACCT_PERIOD, ACCOUNT_ID, DEBIT_AMOUNT, CREDIT_AMOUNT) VALUES ('E1', 'USD', 2023, 12, '1000', 500, 0), ('E1', 'USD', 2023, 12, '4000', 0, 900)",
                        "INSERT INTO JOURNAL (ENTITY_ID, CURRENCY_ID, ACCT_YEAR, ACCT_PERIOD, ACCOUNT_ID, BATCH_ID) VALUES ('E1', 'USD', 2024, 1, '1000', 'B1'), ('E1', 'USD', 2024, 1, '4000', 'B1')",
                        "INSERT INTO GJ (ID, DESCRIPTION) VALUES ('GJ7', 'Rent')",
                        "INSERT INTO GJ_DIST (GJ_ID, BATCH_ID, GL_ACCOUNT_ID, CURRENCY_ID, AMOUNT, AMOUNT_TYPE, POSTING_STATUS) VALUES ('GJ7', 'B1', '1000', 'USD', 120, 'DR', 'P'), ('GJ7', 'B1', '4000', 'USD', 120, 'CR', 'P')")
        Dim oCombos As New DsCombos
        oCombos.ACCOUNT_PERIOD.Rows.Add(2024, 1, "O", New Date(2024, 1, 1), New Date(2024, 1, 31))
        Dim oGL As New DsGL
        Dim oMessages = ProgramFixture.AnswerMessageBoxes(Sub() Call New GeneralLedgerProcessor().Step_0_RefreshAllGeneralLedgerData(oFixture.ConnectionString("GLDB"), oGL, oCombos, New Date(2024, 1, 1), New Date(2024, 1, 31), "", "E1", "USD", "%", New ComponentModel.BackgroundWorker With {.WorkerReportsProgress = True}))

        Assert.Empty(oMessages)
        Assert.Equal(2, oGL.BATCHES.Count)
        Dim oCash = oGL.DETAILS.Single(Function(d) d.GL_ACCOUNT_ID = "1000")
        Assert.Equal({"General Journal", "B1", "Cash"}, {oCash.BATCH_TYPE, oCash.BATCH_ID, oCash.ACC_DESCRIPTION})
        Dim oSummary = oGL.ACCOUNT_SUMMARY.Single(Function(a) a.GL_ACCOUNT_ID = "1000")
        Assert.Equal({500D, 120D, 0D, 620D}, {oSummary.INITIAL_BALANCE, oSummary.DEBIT, oSummary.CREDIT, oSummary.ENDING_BALANCE})
        Assert.Equal(0D, oGL.ACCOUNT_SUMMARY.Single(Function(a) a.GL_ACCOUNT_ID = "4000").INITIAL_BALANCE)
    End Sub

    <Fact>
    Public Sub GeneralLedgerProcessor_CountsABatchPostedInTwoPeriodsOfTheRangeOnce()
        oFixture.RunSql("GLDB2", "INSERT INTO ACCOUNT (ID, DESCRIPTION, TYPE, ACTIVE_FLAG) VALUES ('1000', 'Cash', 'A', 'Y')",
                        "INSERT INTO JOURNAL (ENTITY_ID, CURRENCY_ID, ACCT_YEAR, ACCT_PERIOD, ACCOUNT_ID, BATCH_ID) VALUES ('E1', 'USD', 2024, 1, '1000', 'B9'), ('E1', 'USD', 2024, 2, '1000', 'B9')",
                        "INSERT INTO GJ (ID, DESCRIPTION) VALUES ('GJ9', 'Rent')",
                        "INSERT INTO GJ_DIST (GJ_ID, BATCH_ID, GL_ACCOUNT_ID, CURRENCY_ID, AMOUNT, AMOUNT_TYPE, POSTING_STATUS) VALUES ('GJ9', 'B9', '1000', 'USD', 70, 'DR', 'P')")
        Dim oCombos As New DsCombos
        oCombos.ACCOUNT_PERIOD.Rows.Add(2024, 1, "O", New Date(2024, 1, 1), New Date(2024, 1, 31))
        oCombos.ACCOUNT_PERIOD.Rows.Add(2024, 2, "O", New Date(2024, 2, 1), New Date(2024, 2, 29))
        Dim oGL As New DsGL
        Dim oMessages = ProgramFixture.AnswerMessageBoxes(Sub() Call New GeneralLedgerProcessor().Step_0_RefreshAllGeneralLedgerData(oFixture.ConnectionString("GLDB2"), oGL, oCombos, New Date(2024, 1, 1), New Date(2024, 2, 29), "", "E1", "USD", "%", New ComponentModel.BackgroundWorker With {.WorkerReportsProgress = True}))

        Assert.Empty(oMessages)
        Assert.Equal("GJ9", oGL.DETAILS.Single().DOC_ID)
        Assert.Equal(70D, oGL.ACCOUNT_SUMMARY.Single().DEBIT)
    End Sub

    <Fact>
    Public Sub GeneralLedger_SplitsTheReferenceIntoColumns()
        Using oForm As New FGeneralLedger
            ProgramFixture.AnswerMessageBoxes(Sub() oForm.Show())
            Dim oDetail = oForm.DsGL.DETAILS.NewDETAILSRow
            oDetail.REFERENCE_OR_DOC = "Trx: 7" & vbCrLf & "Desc:  Rent"
            oForm.DsGL.DETAILS.AddDETAILSRow(oDetail)

            oForm.CHK_SPLIT_REF_INTO_COLUMNS.Checked = False
            oForm.CHK_SPLIT_REF_INTO_COLUMNS.Checked = True

            Assert.Equal("Trx: 7" & vbCr, oForm.DsGL.DETAILS(0)("REF_1"))
            Assert.Equal("Desc:  Rent", oForm.DsGL.DETAILS(0)("REF_2"))
        End Using
    End Sub

    <Fact>
    Public Sub Principal_OpensTheWebBoardWhenItsStartSettingIsOn()
        Dim oAddress = Module1.AppSettings.MainAppSettings.WebBoardIpAddress
        Module1.AppSettings.MainAppSettings.WebBoardIpAddress = "http://board.example/home"
        Module1.IsWebview2AvaibleForThisApp = True
        Try
            Using oMain As New PrincipalWithoutLoad
                ProgramFixture.AnswerMessageBoxes(Sub()
                                                      oMain.Show()
                                                      ' What the start runs when EnableWebBoardPrincipalDefPage is on.
                                                      GetType(FPrincipal).GetMethod("LoadInitialWebDashBoardInPrincipal", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(oMain, Nothing)
                                                  End Sub)

                Dim oView As Object = oMain.MdiChildren.Single(Function(f) f.Name = "FWebBoard").Controls.Find("WebView2", True).Single()
                Assert.Equal("http://board.example/home?rdUsername=SYSADM&rdPassword=", CStr(oView.Source.OriginalString))
                oMain.Close()
            End Using
        Finally
            Module1.AppSettings.MainAppSettings.WebBoardIpAddress = oAddress
            Module1.IsWebview2AvaibleForThisApp = False
        End Try
    End Sub

    <Fact>
    Public Sub Principal_OpensTheWebBoardFromItsButton()
        Dim oAddress = Module1.AppSettings.MainAppSettings.WebBoardIpAddress
        Module1.AppSettings.MainAppSettings.WebBoardIpAddress = "http://board.example/home"
        Module1.IsWebview2AvaibleForThisApp = True
        Try
            Using oMain As New PrincipalWithoutLoad
                ProgramFixture.AnswerMessageBoxes(Sub() oMain.Show())
                ' The button sits on the WebBoard ribbon tab, which the stand-in ribbon leaves out while the tab is hidden.
                Dim oTools = CType(GetType(FPrincipal).GetProperty("ultraToolbarsManager1", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(oMain), Infragistics.Win.UltraWinToolbars.UltraToolbarsManager)
                Dim oMessages = ProgramFixture.AnswerMessageBoxes(Sub() GetType(FPrincipal).GetMethod("ultraToolbarsManager1_ToolClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(oMain, {oTools, New Infragistics.Win.UltraWinToolbars.ToolClickEventArgs(oTools.Tools("WebBoard"))}))

                Assert.True(oMessages.Count = 0, String.Join(" | ", oMessages))
                Dim oView As Object = oMain.MdiChildren.Single(Function(f) f.Name = "FWebBoard").Controls.Find("WebView2", True).Single()
                Assert.Equal("http://board.example/home?rdUsername=SYSADM&rdPassword=", CStr(oView.Source.OriginalString))
                oMain.Close()
            End Using
        Finally
            Module1.AppSettings.MainAppSettings.WebBoardIpAddress = oAddress
            Module1.IsWebview2AvaibleForThisApp = False
        End Try
    End Sub

    ''' <summary>The main window shown without its Load, which starts the update check over the network.</summary>
    Private Class PrincipalWithoutLoad
        Inherits FPrincipal

        Protected Overrides Sub OnLoad(e As EventArgs)
        End Sub
    End Class

    <Fact>
    Public Sub Screens_WithoutWpfOpen()
        Dim oScreens As Func(Of Form)() = {Function() New FReportBuilder, Function() New FReportsList, Function() New FCellFormat(New BravoBex.FinBoard.ReportLineExtraInfo),
            Function() New FGeneralLedger, Function() New FDrillDownDetails, Function() New FReportViewer, Function() New FConsolidator, Function() New FCashAnalysis,
            Function() New FSalesAnalysis, Function() New F_GPMfg, Function() New FReportPermissionCtrl, Function() New FModulesPermissionCtrl, Function() New FWebBoardUserDefaults,
            Function() New FVoidedInvoices, Function() New FProgress}
        For Each oNewScreen In oScreens
            Dim oForm As Form = Nothing
            ProgramFixture.AnswerMessageBoxes(Sub()
                                                  oForm = oNewScreen()
                                                  oForm.Show()
                                              End Sub, "FReportsList")
            Assert.True(oForm.Visible, oForm.GetType().Name)
            oForm.Close()
        Next
    End Sub
End Class
