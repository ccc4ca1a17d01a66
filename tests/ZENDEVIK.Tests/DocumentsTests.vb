Imports VelviDex.Settings
Imports Xunit

''' <summary>
''' The document jobs that run here: the PDF of one invoice from its report template, the
''' post-processor scripts, the encrypted settings file and the automation requests.
''' </summary>
Public Class DocumentsTests

    Public Sub New()
        Init()
    End Sub

    <Fact>
    Public Sub InvoicePdf_IsRenderedFromTheTemplateIntoTheCustomersFolder()
        Sql("INSERT INTO CUSTOMER (ID, NAME) VALUES ('C100', 'Northwind')")
        Sql("INSERT INTO CURRENCY (ID, S_CURRENCY) VALUES ('USD', '$')")
        Sql("INSERT INTO RECEIVABLE (INVOICE_ID, CUSTOMER_ID, TYPE, INVOICE_DATE, TOTAL_AMOUNT, PAID_AMOUNT, CREATE_DATE, CURRENCY_ID, STATUS, ENTITY_ID) VALUES ('INV-1001', 'C100', 'I', '2026-11-05', 250, 0, '2026-11-05', 'USD', 'A', 'E1')")
        Sql("INSERT INTO SHIPPER (PACKLIST_ID, CUST_ORDER_ID, INVOICE_ID) VALUES ('PL-9', 'CO-9', 'INV-1001')")
        Sql("INSERT INTO RECEIVABLE_LINE (INVOICE_ID, CUST_ORDER_ID, PACKLIST_ID, REFERENCE, QTY, AMOUNT) VALUES ('INV-1001', 'CO-9', 'PL-9', 'Widgets', 10, 250)")
        AppSettings.InvoiceSettings.ReportName = "TORSATRA-InvoiceTemplate-SQL2016.rdl"
        AppSettings.InvoiceSettings.PdfFileFolderPath = Path.Combine(BMScommon.TorsatraSharedData.MainAppFolder, "Invoices")

        Using oForm As New F_01_Invoices
            Dim oMessages = MessagesShownBy(Sub()
                                                oForm.Show()
                                                oForm.TB_INVOICE_ID.Text = "INV-1001"
                                                oForm.Step_1_RefreshDocumentList()
                                                CallPrivate(oForm, "Step_6_ExecuteActionsOnSingleDocId_Part_B", "INV-1001", False, False)
                                            End Sub)

            Assert.Empty(oMessages)
            Assert.Equal({"PL-9", "CO-9"}, {oForm.Ds.RECEIVABLE.Single().PackLists, oForm.Ds.RECEIVABLE.Single().CustOrders})
            Dim sPdf = Path.Combine(AppSettings.InvoiceSettings.PdfFileFolderPath, "C100", "2026-11-05", "INV-1001.pdf")
            Assert.Equal("%PDF", Text.Encoding.ASCII.GetString(File.ReadAllBytes(sPdf), 0, 4))
            Dim oLines = CType(oForm.ReportViewer1.LocalReport.DataSources(0).Value, DataTable)
            Assert.Equal({"INV-1001", "Widgets"}, {oLines.Rows(0)("INVOICE_ID"), oLines.Rows(0)("REFERENCE")})
        End Using
    End Sub

    <Fact>
    Public Sub InvoiceEmails_OneOutlookMessagePerCustomerWithTheMergedPdf()
        Sql("INSERT INTO CUSTOMER (ID, NAME, CONTACT_EMAIL) VALUES ('C200', 'Contoso', 'ap@contoso.example')")
        Sql("INSERT INTO CUST_CONT_EML_DOC (CUSTOMER_ID, CONTACT_NO, CUSTOMER_INVOICE) VALUES ('C200', 0, 'Y')")
        Sql("INSERT INTO CURRENCY (ID, S_CURRENCY) VALUES ('EUR', '€')")
        For Each sId In {"INV-2001", "INV-2002"}
            Sql("INSERT INTO RECEIVABLE (INVOICE_ID, CUSTOMER_ID, TYPE, INVOICE_DATE, TOTAL_AMOUNT, PAID_AMOUNT, CREATE_DATE, CURRENCY_ID, STATUS, ENTITY_ID) VALUES ('" & sId & "', 'C200', 'I', '2026-11-06', 100, 0, '2026-11-06', 'EUR', 'A', 'E1')")
        Next
        With AppSettings.InvoiceSettings
            .ReportName = "TORSATRA-InvoiceTemplate-SQL2016.rdl"
            .PdfFileFolderPath = Path.Combine(BMScommon.TorsatraSharedData.MainAppFolder, "Invoices")
            .EmailAccount = "billing@example.com"
            .EmailSubject = "Your invoices"
            .AttachPdfFile = True
            .KeepEmailsOpen = True
        End With
        Using oOutlook = StartOutlook(), oForm As New F_01_Invoices
            Dim dStart = Date.Now
            Dim oMessages = MessagesShownBy(Sub()
                                                oForm.Show()
                                                oForm.TB_INVOICE_ID.Text = "INV-200"
                                                oForm.Step_1_RefreshDocumentList()
                                                For Each oRow In oForm.Ds.RECEIVABLE
                                                    oRow.Flag = True
                                                Next
                                                oForm.CHK_GENERATE_EMAIL_WITH_ATTACHMENT.Checked = True
                                                oForm.CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER.Checked = True
                                                oForm.CHK_MERGE_PDF_FILES.Checked = True
                                                CallPrivate(oForm, "Step_3_ProcessAllFlaggedDocuments")
                                            End Sub)
            oOutlook.Kill()

            Assert.Contains("flagged as processed", Assert.Single(oMessages))
            Dim sMail = File.ReadAllText(Directory.GetFiles(Path.GetTempPath(), "mail-*.eml").Where(Function(f) File.GetLastWriteTime(f) >= dStart).Single())
            Assert.Contains("To: ap@contoso.example", sMail)
            Assert.Contains("Subject: Your invoices", sMail)
            Dim sPdf = Text.RegularExpressions.Regex.Match(sMail, "filename=""Multiple Invoices.pdf""\r\nContent-Transfer-Encoding: base64\r\n\r\n([A-Za-z0-9+/=\r\n]+)").Groups(1).Value
            Using oMerged = PdfSharp.Pdf.IO.PdfReader.Open(New MemoryStream(Convert.FromBase64String(sPdf)), PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import)
                Assert.Equal(2, oMerged.PageCount)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub InvoiceList_UncheckingSelectAllClearsTheFlagsWhileGrouped()
        Sql("INSERT INTO CUSTOMER (ID, NAME) VALUES ('C210', 'Adatum')")
        Sql("INSERT INTO CUSTOMER (ID, NAME) VALUES ('C211', 'Fourth Coffee')")
        Sql("INSERT INTO CURRENCY (ID, S_CURRENCY) VALUES ('DKK', 'kr')")
        For Each oInvoice In {("INV-2101", "C210"), ("INV-2102", "C211")}
            Sql("INSERT INTO RECEIVABLE (INVOICE_ID, CUSTOMER_ID, TYPE, INVOICE_DATE, TOTAL_AMOUNT, PAID_AMOUNT, CREATE_DATE, CURRENCY_ID, STATUS, ENTITY_ID) VALUES ('" & oInvoice.Item1 & "', '" & oInvoice.Item2 & "', 'I', '2026-11-07', 100, 0, '2026-11-07', 'DKK', 'A', 'E1')")
        Next

        Using oForm As New F_01_Invoices
            Dim oMessages = MessagesShownBy(Sub()
                                                oForm.Show()
                                                oForm.TB_INVOICE_ID.Text = "INV-210"
                                                oForm.Step_1_RefreshDocumentList()
                                                oForm.DGV_RECEIVABLE.DisplayLayout.Bands(0).SortedColumns.Add("CUSTOMER_ID", False, True)
                                                oForm.CHK_SELECT_ALL_FILTERED.Checked = True
                                                oForm.CHK_SELECT_ALL_FILTERED.Checked = False
                                            End Sub)

            Assert.Empty(oMessages)
            Assert.Equal(2, oForm.Ds.RECEIVABLE.Count)
            Assert.DoesNotContain(oForm.Ds.RECEIVABLE, Function(r) r.Flag)
        End Using
    End Sub

    <Fact>
    Public Sub InvoiceList_OnOracleReportsTheClientError()
        AppSettings.MainAppSettings.DatabasePlatfrormType = DatabasePlatform.oracle
        AppSettings.MainAppSettings.OracleServerNameOrIp = "127.0.0.1"
        Try
            Using oForm As New F_01_Invoices
                Dim oMessages = MessagesShownBy(Sub()
                                                    oForm.Show()
                                                    oForm.Step_1_RefreshDocumentList()
                                                End Sub)

                Assert.Contains("ORA-12541", Assert.Single(oMessages))
                Assert.Empty(oForm.Ds.RECEIVABLE)
            End Using
        Finally
            AppSettings.MainAppSettings.DatabasePlatfrormType = DatabasePlatform.SqlServer
        End Try
    End Sub

    <Fact>
    Public Sub PostProcessorScript_RunsWithTheDocumentIdAndRefusesADelete()
        Sql("INSERT INTO PURCHASE_ORDER (ID, VENDOR_ID, STATUS) VALUES ('PO-7', 'V1', 'F')")
        Sql("INSERT INTO PURCHASE_ORDER (ID, VENDOR_ID, STATUS) VALUES ('PO-8', 'V1', 'F')")
        AppSettings.PostProcessorScripts.Clear()
        AppSettings.PostProcessorScripts.Add(New PostProcessorScript With {.Module = AppModule.POAck, .IsActive = True, .ScriptName = "Mark sent", .Query = "UPDATE PURCHASE_ORDER SET USER_1 = 'SENT' WHERE (ID = @PO_ID)"})

        RunPostProcessorScripts(AppModule.POAck, "PO-7", Nothing)
        AppSettings.PostProcessorScripts(0).Query = "UPDATE PURCHASE_ORDER SET USER_1 = 'X' WHERE (ID = @PO_ID); DELETE FROM PURCHASE_ORDER"
        Dim oMessages = MessagesShownBy(Sub() RunPostProcessorScripts(AppModule.POAck, "PO-8", Nothing))

        Dim oOrders As New DataTable
        BMScommon.SqlScriptsExecutor.GenericTableFillerSql(oOrders, New SqlClient.SqlCommand("SELECT ID, ISNULL(USER_1, '') AS USER_1 FROM PURCHASE_ORDER WHERE ID IN ('PO-7', 'PO-8') ORDER BY ID"), AppSettings.ConnectionStringSysadmSql, True)
        Assert.Equal({"SENT", ""}, oOrders.Rows.Cast(Of DataRow).Select(Function(r) r("USER_1").ToString()))
        Assert.Contains("DELETE", Assert.Single(oMessages))
    End Sub

    <Fact>
    Public Sub PostProcessorScript_WithABlankValidationStillNeedsTheWhereClause()
        Sql("INSERT INTO PURCHASE_ORDER (ID, VENDOR_ID, STATUS) VALUES ('PO-9', 'V1', 'F')")
        AppSettings.PostProcessorScripts.Clear()
        AppSettings.PostProcessorScripts.Add(New PostProcessorScript With {.Module = AppModule.POAck, .WhereClauseValidation4 = "", .IsActive = True, .ScriptName = "Mark all", .Query = "UPDATE PURCHASE_ORDER SET USER_1 = 'ALL'"})

        Dim oMessages = MessagesShownBy(Sub() RunPostProcessorScripts(AppModule.POAck, "PO-9", Nothing))

        Dim oOrders As New DataTable
        BMScommon.SqlScriptsExecutor.GenericTableFillerSql(oOrders, New SqlClient.SqlCommand("SELECT ISNULL(USER_1, '') AS USER_1 FROM PURCHASE_ORDER WHERE ID = 'PO-9'"), AppSettings.ConnectionStringSysadmSql, True)
        Assert.Equal("", oOrders.Rows(0)("USER_1").ToString())
        Assert.Contains("Where clause", Assert.Single(oMessages))
    End Sub

    <Fact>
    Public Sub EncryptXml_WritesCipherTextThatReadsBack()
        Dim sFile = Path.Combine(BMScommon.TorsatraSharedData.ConfigFilesFolder, Guid.NewGuid().ToString("N") & ".xml")
        Const sXml As String = "<Settings><Server>127.0.0.1</Server><Note>Grüße</Note></Settings>"

        EncryptXml.WriteFile(sXml, sFile)

        Assert.DoesNotContain("Server", File.ReadAllText(sFile))
        Assert.Equal(sXml, EncryptXml.ReadFile(sFile))
    End Sub

    <Fact>
    Public Sub AutomationRequest_GivesModuleActionsAndDocumentId()
        Dim oHelper As New AutomationHelper_Main(Nothing)

        Dim oRequest = CType(CallPrivate(oHelper, "ParseParametersFromAutomationFile", "Module=Invoice ~ Actions=View Print  ~ Ran_From=PC7  ~ VisualData=INV,keys,secret,INV-1001,S1,H,VIEW,10.0.0.7" & vbCrLf), AutomationHelper_TypedParametersSet)
        Dim oTraveller = CType(CallPrivate(oHelper, "ParseParametersFromAutomationFile", "Module=Traveller ~ Actions=Clipboard ~ VisualData=W,k,p,W,4711,0,1,0"), AutomationHelper_TypedParametersSet)
        Dim oMessages = MessagesShownBy(Sub() Assert.Null(CallPrivate(oHelper, "ParseParametersFromAutomationFile", "Module=Payroll ~ Actions=View ~ VisualData=a,b,c,D,e")))

        Assert.Equal({"INVOICE", "VIEW PRINT", "INV-1001"}, {oRequest.oModule, oRequest.oActions, oRequest.oDocId})
        Assert.Equal("W~4711~0~1~0", oTraveller.oDocId)
        Assert.Contains("PAYROLL", Assert.Single(oMessages))
    End Sub

End Class
