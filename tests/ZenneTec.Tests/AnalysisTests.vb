Imports ZenneTec

<Collection("program")>
Public Class AnalysisTests
    Private ReadOnly oFixture As ProgramFixture

    Public Sub New(oFixture As ProgramFixture)
        Me.oFixture = oFixture
    End Sub

    <Fact>
    Public Sub CashAnalysis_ShowsTheBankAccountsPaymentsAndReceipts_ByPostingOrClearingDate()
        oFixture.RunSql("ERPDB", "INSERT INTO BANK_ACCOUNT (ID, DESCRIPTION) VALUES ('BK1', 'Main bank'), ('BK2', 'Other bank')",
                        "INSERT INTO CASH_DISBURSEMENT (BANK_ACCOUNT_ID, CONTROL_NO, CHECK_NO, NAME, AMOUNT, CLEARED, CLEARED_DATE, POSTING_DATE, VOID_DATE) VALUES " &
                        "('BK1', 1, 501, 'Acme', 100, 'Y', '2024-02-03', '2024-01-10', NULL), ('BK1', 2, 502, 'Beta', 40, NULL, NULL, '2024-01-20', NULL), " &
                        "('BK1', 3, 503, 'Late', 7, NULL, NULL, '2024-02-20', NULL), ('BK1', 4, 504, 'Voided', 9, NULL, NULL, '2024-01-15', '2024-01-16'), ('BK2', 5, 505, 'Other', 11, NULL, NULL, '2024-01-15', NULL)",
                        "INSERT INTO CASH_RECEIPT (BANK_ACCOUNT_ID, CUSTOMER_ID, CHECK_ID, CHECK_DATE, AMOUNT, STATUS, POSTING_DATE, DEPOSIT_ID) VALUES ('BK1', 'C1', 'R1', '2024-01-04', 250, 'A', '2024-01-05', 'D1'), ('BK1', 'C1', 'R2', '2024-01-24', 30.5, 'A', '2024-01-25', NULL), ('BK1', 'C1', 'R3', '2024-01-24', 99, 'X', '2024-01-25', NULL)",
                        "INSERT INTO BANK_DEPOSIT (BANK_ACCOUNT_ID, DEPOSIT_ID, CLEARED, CLEARED_DATE) VALUES ('BK1', 'D1', 'Y', '2024-02-06')",
                        "INSERT INTO CUSTOMER (ID, NAME) VALUES ('C1', 'Client One')")
        Using oForm As New FCashAnalysis
            ProgramFixture.AnswerMessageBoxes(Sub() oForm.Show())
            Dim bWasChecked = oForm.CHK_INCLUDE_UNCLEARED_CHEQUES.Checked
            Dim oReceipts = oForm.UltraTabControl1.Tabs("Cash Receipts")
            Try
                oForm.CMBO_BANK_ACC.Value = "BK1"
                oForm.CHK_INCLUDE_UNCLEARED_CHEQUES.Checked = True
                oForm.CAL_START.Value = New Date(2024, 1, 1)
                oForm.CAL_END.Value = New Date(2024, 1, 31)
                Dim oMessages = ProgramFixture.ClickTool(oForm, "Refresh", Function() oReceipts.Text = "Cash Receipts (2)")

                Assert.True(oMessages.Count = 0, String.Join(" | ", oMessages))
                Assert.Equal({"Acme", "Beta"}, oForm.DGV_CASH_DISBURSEMENTS.Rows.Select(Function(r) CStr(r.Cells("VendorName").Value)).OrderBy(Function(s) s))
                Assert.Equal("Cash Disbursements (2)", oForm.UltraTabControl1.Tabs("Cash Disbursements").Text)
                Assert.Equal({"R1", "R2"}, oForm.DGV_CASH_RECEIPTS.Rows.Select(Function(r) CStr(r.Cells("CHECK_ID").Value)))
                Assert.Equal("Client One", oForm.DGV_CASH_RECEIPTS.Rows(0).Cells("CustomerName").Value)
                Assert.Equal("$280.50", oForm.DGV_CASH_RECEIPTS.Rows.SummaryValues("SumCheckAmount").SummaryText)

                ' Without uncleared cheques the dates are clearing dates, and only cleared items count.
                oForm.CHK_INCLUDE_UNCLEARED_CHEQUES.Checked = False
                oForm.CAL_START.Value = New Date(2024, 2, 1)
                oForm.CAL_END.Value = New Date(2024, 2, 28)
                ProgramFixture.ClickTool(oForm, "Refresh", Function() oReceipts.Text = "Cash Receipts (1)")

                Assert.Equal("Acme", oForm.DGV_CASH_DISBURSEMENTS.Rows.Single().Cells("VendorName").Value)
                Assert.Equal("$250.00", oForm.DGV_CASH_RECEIPTS.Rows.SummaryValues("SumCheckAmount").SummaryText)
            Finally
                oForm.CHK_INCLUDE_UNCLEARED_CHEQUES.Checked = bWasChecked
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub CashAnalysis_ShowsThePaymentsOfTheDatabaseChosenAfterOpening()
        oFixture.RunSql("CASHDB2", "INSERT INTO BANK_ACCOUNT (ID, DESCRIPTION) VALUES ('BK9', 'Second bank')",
                        "INSERT INTO CASH_DISBURSEMENT (BANK_ACCOUNT_ID, CONTROL_NO, CHECK_NO, NAME, AMOUNT, CLEARED, CLEARED_DATE, POSTING_DATE, VOID_DATE) VALUES ('BK9', 1, 901, 'Gamma', 15, NULL, NULL, '2024-03-05', NULL)")
        Module1.AppSettings.MainAppSettings.SqlDatabaseNamesArray = "ERPDB,CASHDB2"
        Try
            Using oForm As New FCashAnalysis
                ProgramFixture.AnswerMessageBoxes(Sub() oForm.Show())
                Dim bWasChecked = oForm.CHK_INCLUDE_UNCLEARED_CHEQUES.Checked
                Try
                    Dim oMessages = ProgramFixture.AnswerMessageBoxes(Sub() oForm.CMBO_DATABASES.Text = "CASHDB2")
                    oForm.CMBO_BANK_ACC.Value = "BK9"
                    oForm.CHK_INCLUDE_UNCLEARED_CHEQUES.Checked = True
                    oForm.CAL_START.Value = New Date(2024, 3, 1)
                    oForm.CAL_END.Value = New Date(2024, 3, 31)
                    oMessages.AddRange(ProgramFixture.ClickTool(oForm, "Refresh", Function() oForm.UltraTabControl1.Tabs("Cash Disbursements").Text = "Cash Disbursements (1)"))

                    Assert.True(oMessages.Count = 0, String.Join(" | ", oMessages))
                    Assert.Equal("Gamma", oForm.DGV_CASH_DISBURSEMENTS.Rows.Single().Cells("VendorName").Value)
                Finally
                    oForm.CHK_INCLUDE_UNCLEARED_CHEQUES.Checked = bWasChecked
                End Try
            End Using
        Finally
            Module1.AppSettings.MainAppSettings.SqlDatabaseNamesArray = "ERPDB"
        End Try
    End Sub

    <Fact>
    Public Sub SalesAnalysis_ShowsTheLateAndUndatedOpenOrderLinesToShip()
        oFixture.RunSql("ERPDB", "INSERT INTO CUSTOMER (ID, NAME) VALUES ('C2', 'Buyer Two')",
                        "INSERT INTO PART (ID, DESCRIPTION) VALUES ('P1', 'Widget')",
                        "INSERT INTO CUSTOMER_ORDER (ID, CUSTOMER_ID, STATUS, CURRENCY_ID, SELL_RATE, PROMISE_DATE) VALUES ('SO1', 'C2', 'R', 'USD', 1.2, NULL), ('SO2', 'C2', 'R', 'USD', 1, NULL), ('SO3', 'C2', 'C', 'USD', 1, '2024-01-01')",
                        "INSERT INTO CUST_ORDER_LINE (CUST_ORDER_ID, LINE_NO, PART_ID, ORDER_QTY, TOTAL_SHIPPED_QTY, UNIT_PRICE, TRADE_DISC_PERCENT, PROMISE_DATE) VALUES " &
                        "('SO1', 1, 'P1', 5, 2, 10, 10, '2024-01-10'), ('SO1', 2, 'P1', 3, 3, 10, 0, '2024-01-10'), ('SO1', 3, 'P1', 4, 0, 10, 0, '2099-01-01'), " &
                        "('SO2', 1, 'P1', 2, 0, 7, 0, NULL), ('SO3', 1, 'P1', 9, 0, 10, 0, NULL)")
        Using oForm As New FSalesAnalysis
            Dim oMessages = ProgramFixture.AnswerMessageBoxes(Sub()
                                                                  oForm.Show()
                                                                  oForm.CMBO_DATABASES.Text = "ERPDB"
                                                              End Sub)
            oMessages.AddRange(ProgramFixture.ClickTool(oForm, "Refresh", Function() oForm.DGV_BACKLOG.Rows.Count > 0))

            Assert.True(oMessages.Count = 0, String.Join(" | ", oMessages))
            Dim oRows = oForm.DGV_BACKLOG.Rows.OrderBy(Function(r) CStr(r.Cells("CUST_ORDER_ID").Value)).ToList()
            Assert.Equal({"SO1", "SO2"}, oRows.Select(Function(r) CStr(r.Cells("CUST_ORDER_ID").Value)))
            Assert.Equal({"CO Line", "Widget", "Buyer Two"}, {oRows(0).Cells("PROMISE_DATE_SOURCE").Value, oRows(0).Cells("PART_DESC").Value, oRows(0).Cells("CUST_NAME").Value})
            Assert.Equal(32.4D, CDec(oRows(0).Cells("AMNT_TO_BE_SHIP_SYS_CURR").Value))
            Assert.Equal(CInt((Today - New Date(2024, 1, 10)).TotalDays), oRows(0).Cells("DAYS_BEHIND").Value)
            Assert.Equal({"Default to Today", "0", "14"}, {oRows(1).Cells("PROMISE_DATE_SOURCE").Value, CStr(oRows(1).Cells("DAYS_BEHIND").Value), CDec(oRows(1).Cells("AMNT_TO_BE_SHIP_SYS_CURR").Value).ToString("0.##")})
        End Using
    End Sub

    <Fact>
    Public Sub ReportViewer_RunsTheDefinitionsQueryForTheDocumentAndExportsPdf()
        oFixture.RunSql("RPTDB", "INSERT INTO GJ_DIST (GJ_ID, GL_ACCOUNT_ID, AMOUNT_TYPE, AMOUNT) VALUES ('GJ7', '1000', 'DR', 120), ('GJ7', '4000', 'CR', 120), ('GJ8', '1000', 'DR', 5)")
        Dim sRdl As String = BMScommon.TorsatraSharedData.RdlFilesFolder & "\GJ Details.rdl"
        Dim sPdf As String = Path.Combine(Path.GetTempPath(), "GJ7_" & Guid.NewGuid().ToString("N") & ".pdf")

        Using oForm As New FReportViewer
            Dim oMessages = ProgramFixture.AnswerMessageBoxes(Sub()
                                                                  oForm.RUN_REPORT(oFixture.ConnectionString("RPTDB"), sRdl, "GJ7", "%", "")
                                                                  oForm.Show()
                                                              End Sub)
            Assert.True(oMessages.Count = 0, String.Join(" | ", oMessages))
            Dim oShown = CType(oForm.ReportViewer1.LocalReport.DataSources.Single().Value, DataTable)
            Assert.Equal({"1000 DR 120", "4000 CR 120"}, oShown.Rows.Cast(Of DataRow).Select(Function(r) r(0) & " " & r(1) & " " & CDec(r(2)).ToString("0")))

            ' The file is written before it is opened; opening fails here, where no PDF viewer is installed.
            ProgramFixture.AnswerMessageBoxes(Sub() GetType(FReportViewer).GetMethod("EXPORT_REPORT", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(oForm, {sPdf, "PDF"}))
        End Using
        Assert.StartsWith("%PDF-", File.ReadAllText(sPdf))
        File.Delete(sPdf)
    End Sub
End Class
