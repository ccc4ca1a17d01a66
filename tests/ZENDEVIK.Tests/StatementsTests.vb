Imports System.Reflection
Imports Microsoft.Reporting.WinForms
Imports Xunit

''' <summary>
''' The customer statements (open receivables aged into buckets at the statement date, one PDF per
''' customer and currency) and the dunning letters (overdue customers, with the date the last
''' letter was sent kept in the config database).
''' </summary>
Public Class StatementsTests

    Public Sub New()
        Init()
    End Sub

    <Fact>
    Public Sub CustStatement_AgesOpenInvoicesIntoBucketsAndRendersThePdf()
        Sql("INSERT INTO CUSTOMER (ID, NAME, ACTIVE_FLAG) VALUES ('C500', 'Fabrikam', 'Y')")
        Sql("INSERT INTO CURRENCY (ID, S_CURRENCY) VALUES ('NZD', '$')")
        ' Days past due at today's statement date (invoice date + net days): -20, 45, 75, 100, 170.
        For Each oInvoice In {("S-0", -10, 30, 100), ("S-1", -75, 30, 200), ("S-2", -75, 0, 300), ("S-3", -130, 30, 400), ("S-4", -200, 30, 500)}
            Sql("INSERT INTO RECEIVABLE (INVOICE_ID, CUSTOMER_ID, TYPE, INVOICE_DATE, TERMS_NET_DAYS, TOTAL_AMOUNT, PAID_AMOUNT, DISCOUNT_GIVEN, CURRENCY_ID, STATUS, SITE_ID) VALUES ('" & oInvoice.Item1 & "', 'C500', 'I', '" & Today.AddDays(oInvoice.Item2).ToString("yyyy-MM-dd") & "', " & oInvoice.Item3 & ", " & oInvoice.Item4 & ", 0, 0, 'NZD', 'A', 'S1')")
        Next
        ' A receipt dated by the statement date lowers S-1; one dated after it is left out.
        Sql("INSERT INTO CASH_RECEIPT (CUSTOMER_ID, CHECK_ID, CHECK_DATE, STATUS) VALUES ('C500', 'CHK1', '" & Today.AddDays(-1).ToString("yyyy-MM-dd") & "', 'A')")
        Sql("INSERT INTO CASH_RECEIPT (CUSTOMER_ID, CHECK_ID, CHECK_DATE, STATUS) VALUES ('C500', 'CHK2', '" & Today.AddDays(1).ToString("yyyy-MM-dd") & "', 'A')")
        Sql("INSERT INTO CASH_RECEIPT_LINE (CUSTOMER_ID, CHECK_ID, INVOICE_ID, AMOUNT) VALUES ('C500', 'CHK1', 'S-1', 50)")
        Sql("INSERT INTO CASH_RECEIPT_LINE (CUSTOMER_ID, CHECK_ID, INVOICE_ID, AMOUNT) VALUES ('C500', 'CHK2', 'S-2', 60)")
        AppSettings.CustomerStatementSettings.ReportName = "TORSATRA-CustStmtTemplate-SQL2016.rdl"
        AppSettings.CustomerStatementSettings.PdfFileFolderPath = Path.Combine(BMScommon.TorsatraSharedData.MainAppFolder, "Customer Statements")

        ' A database of version 709 or later keeps one statement per site.
        Dim iDbVersion = AppSettings.MainAppSettingsNotInGrid.DbVersion
        AppSettings.MainAppSettingsNotInGrid.DbVersion = 800
        AppSettings.MainAppSettingsNotInGrid.Sites.Add("S1")
        Try
            Using oForm As New F_02_CustStatements
                Dim oMessages = MessagesShownBy(Sub()
                                                    oForm.Show()
                                                    CallPrivate(oForm, "Step_1_RefreshDocumentList")
                                                End Sub)

                Assert.Empty(oMessages)
                Dim oRow = oForm.Ds.CUST_STATEMENT.Single(Function(r) r.CUSTOMER_ID = "C500")
                Assert.Equal({1450D, 100D, 150D, 300D, 400D, 500D}, {oRow.Balance, oRow.Bucket_0, oRow.Bucket_1, oRow.Bucket_2, oRow.Bucket_3, oRow.Bucket_4})

                oRow.Flag = True
                oForm.CHK_GENERATE_EMAIL_WITH_ATTACHMENT.Checked = False
                oMessages = MessagesShownBy(Sub() CallPrivate(oForm, "Step_3_ProcessAllFlaggedDocuments"))

                Assert.Empty(oMessages)
                Dim sDate = Today.ToString("yyyy-MM-dd")
                Dim sPdf = Path.Combine(AppSettings.CustomerStatementSettings.PdfFileFolderPath, "C500", sDate, "C500_NZD_" & sDate & ".pdf")
                Assert.Equal("%PDF", Text.Encoding.ASCII.GetString(File.ReadAllBytes(sPdf), 0, 4))
                Dim oViewer = CType(oForm.GetType().GetProperty("ReportViewer1", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(oForm), ReportViewer)
                Assert.Equal(5, CType(oViewer.LocalReport.DataSources(0).Value, DataTable).Rows.Count)
            End Using
        Finally
            AppSettings.MainAppSettingsNotInGrid.DbVersion = iDbVersion
            AppSettings.MainAppSettingsNotInGrid.Sites.Clear()
        End Try
    End Sub

    <Fact>
    Public Sub CustStatement_StopsTheBatchAtACustomerWhoseReportFailsToLoad()
        Sql("INSERT INTO CURRENCY (ID, S_CURRENCY) VALUES ('AUD', '$')")
        For Each sCustomer In {"C510", "C511"}
            Sql("INSERT INTO CUSTOMER (ID, NAME, ACTIVE_FLAG) VALUES ('" & sCustomer & "', 'Contoso', 'Y')")
            Sql("INSERT INTO RECEIVABLE (INVOICE_ID, CUSTOMER_ID, TYPE, INVOICE_DATE, TERMS_NET_DAYS, TOTAL_AMOUNT, PAID_AMOUNT, DISCOUNT_GIVEN, CURRENCY_ID, STATUS, SITE_ID) VALUES ('" & sCustomer & "-1', '" & sCustomer & "', 'I', '" & Today.AddDays(-10).ToString("yyyy-MM-dd") & "', 30, 100, 0, 0, 'AUD', 'A', 'S1')")
        Next
        AppSettings.CustomerStatementSettings.ReportName = "TORSATRA-CustStmtTemplate-SQL2016.rdl"
        AppSettings.CustomerStatementSettings.PdfFileFolderPath = Path.Combine(BMScommon.TorsatraSharedData.MainAppFolder, "Customer Statements")
        ' The second customer's subfolder holds a report that can't be read.
        Directory.CreateDirectory(Path.Combine(BMScommon.TorsatraSharedData.RdlFilesFolder, "Unreadable"))
        File.WriteAllText(Path.Combine(BMScommon.TorsatraSharedData.RdlFilesFolder, "Unreadable", AppSettings.CustomerStatementSettings.ReportName), "not a report")

        Dim iDbVersion = AppSettings.MainAppSettingsNotInGrid.DbVersion
        AppSettings.MainAppSettingsNotInGrid.DbVersion = 800
        AppSettings.MainAppSettingsNotInGrid.Sites.Add("S1")
        Try
            Using oForm As New F_02_CustStatements
                MessagesShownBy(Sub()
                                    oForm.Show()
                                    CallPrivate(oForm, "Step_1_RefreshDocumentList")
                                End Sub)
                For Each oRow In oForm.Ds.CUST_STATEMENT.Where(Function(r) r.CUSTOMER_ID.StartsWith("C51"))
                    oRow.Flag = True
                    If oRow.CUSTOMER_ID = "C511" Then oRow.RdlSubfolder = "Unreadable"
                Next
                oForm.CHK_GENERATE_EMAIL_WITH_ATTACHMENT.Checked = False
                Dim oMessages = MessagesShownBy(Sub() CallPrivate(oForm, "Step_3_ProcessAllFlaggedDocuments"))

                Assert.Contains(oMessages, Function(m) m.StartsWith("Error while processing documents"))
                Dim sDate = Today.ToString("yyyy-MM-dd")
                Assert.True(File.Exists(Path.Combine(AppSettings.CustomerStatementSettings.PdfFileFolderPath, "C510", sDate, "C510_AUD_" & sDate & ".pdf")))
                ' No file is made from the report still in the viewer, which is the first customer's.
                Assert.False(File.Exists(Path.Combine(AppSettings.CustomerStatementSettings.PdfFileFolderPath, "C511", sDate, "C511_AUD_" & sDate & ".pdf")))
            End Using
        Finally
            AppSettings.MainAppSettingsNotInGrid.DbVersion = iDbVersion
            AppSettings.MainAppSettingsNotInGrid.Sites.Clear()
        End Try
    End Sub

    <Fact>
    Public Sub DunningLetter_ListsTheOverdueCustomerAndKeepsTheDateItWasSent()
        Sql("INSERT INTO CUSTOMER (ID, NAME) VALUES ('C600', 'Litware')")
        ' Ten days overdue with 200 open; not due yet; overdue but paid.
        Sql("INSERT INTO RECEIVABLE (INVOICE_ID, CUSTOMER_ID, INVOICE_DATE, TERMS_NET_DAYS, TOTAL_AMOUNT, PAID_AMOUNT, CURRENCY_ID, STATUS) VALUES ('D-1', 'C600', '" & Today.AddDays(-40).ToString("yyyy-MM-dd") & "', 30, 300, 100, 'GBP', 'A')")
        Sql("INSERT INTO RECEIVABLE (INVOICE_ID, CUSTOMER_ID, INVOICE_DATE, TERMS_NET_DAYS, TOTAL_AMOUNT, PAID_AMOUNT, CURRENCY_ID, STATUS) VALUES ('D-2', 'C600', '" & Today.AddDays(-10).ToString("yyyy-MM-dd") & "', 30, 400, 0, 'GBP', 'A')")
        Sql("INSERT INTO RECEIVABLE (INVOICE_ID, CUSTOMER_ID, INVOICE_DATE, TERMS_NET_DAYS, TOTAL_AMOUNT, PAID_AMOUNT, CURRENCY_ID, STATUS) VALUES ('D-3', 'C600', '" & Today.AddDays(-90).ToString("yyyy-MM-dd") & "', 30, 500, 500, 'GBP', 'A')")
        With AppSettings.DunningLettersSettings
            .ReportName = "TORSATRA-DunningLetterTemplate-SQL.rdl"
            .PdfFileFolderPath = Path.Combine(BMScommon.TorsatraSharedData.MainAppFolder, "Dunning Letters")
            .EmailAccount = "collections@example.com"
            .AttachPdfFile = True
            .KeepEmailsOpen = True
        End With
        Using oOutlook = StartOutlook(), oForm As New F_14_DunningLetters
            Dim oMessages = MessagesShownBy(Sub()
                                                oForm.Show()
                                                oForm.CHK_ALL_CUSTOMERS.Checked = True
                                                CallPrivate(oForm, "Step_1_RefreshDocumentList")
                                            End Sub)

            Assert.Empty(oMessages)
            Dim oRow = oForm.Ds.DUNNING_LETTERS.Single(Function(r) r.CUSTOMER_ID = "C600")
            Assert.Equal({1D, 200D}, {oRow.TotalInvoicesOverdue, oRow.TotalAmountOverdue})
            Assert.True(oRow.IsLastSentNull)

            oRow.Flag = True
            oForm.CHK_GENERATE_EMAIL_WITH_ATTACHMENT.Checked = True
            oMessages = MessagesShownBy(Sub() CallPrivate(oForm, "Step_3_ProcessAllFlaggedDocuments"))
            oOutlook.Kill()

            Assert.Contains("sent successfully", Assert.Single(oMessages))
            Assert.Equal(Today, oForm.Ds.DUNNING_LETTERS.Single(Function(r) r.CUSTOMER_ID = "C600").LastSent)
        End Using
    End Sub

End Class
