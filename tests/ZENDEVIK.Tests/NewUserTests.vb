Imports BMScommon
Imports Xunit

''' <summary>
''' The jobs as a new user meets them: the default report names, customer order acknowledgements
''' for customers with and without a report subfolder, the vendor summary with an open date range
''' and a request file dropped into the automation folder.
''' </summary>
Public Class NewUserTests

    Public Sub New()
        Init()
    End Sub

    <Fact>
    Public Sub NewSettings_ReportNamesAreAmongTheTemplatesTheStartWrites()
        Dim oSettings As New VelviDex.Settings.AppSettingsCollections(TorsatraSharedData.MainAppFolder)

        For Each sName In {oSettings.InvoiceSettings.ReportName, oSettings.CustomerStatementSettings.ReportName, oSettings.CoAckSettings.ReportName,
                           oSettings.PoAckSettings.ReportName, oSettings.VendorSummarySettings.ReportName, oSettings.CustomerSummarySettings.ReportName,
                           oSettings.DunningLettersSettings.ReportName, oSettings.RmaSettings.ReportName, oSettings.PaymentNofificationsSettings.ReportName,
                           oSettings.QuoteSettinqs.ReportName, oSettings.PickListSettinqs.ReportName, oSettings.PackListSettinqs.ReportName,
                           oSettings.TravellerSettinqs.ReportName}
            Assert.True(File.Exists(Path.Combine(TorsatraSharedData.RdlFilesFolder, sName)), sName)
        Next
    End Sub

    <Fact>
    Public Sub CoAck_CustomersWithAndWithoutSubfolderGetTheirPdfAndOneEmailEach()
        Sql("INSERT INTO CUSTOMER (ID, NAME) VALUES ('C2501', 'Wingtip')")
        Sql("INSERT INTO CUSTOMER (ID, NAME) VALUES ('C2502', 'Proseware')")
        Sql("INSERT INTO CURRENCY (ID, S_CURRENCY) VALUES ('SEK', 'kr')")
        Sql("INSERT INTO CUSTOMER_ORDER (ID, CUSTOMER_ID, STATUS, ORDER_DATE, CURRENCY_ID, CONTACT_EMAIL) VALUES ('CO-2501', 'C2501', 'R', '2026-11-20', 'SEK', 'po@wingtip.example')")
        Sql("INSERT INTO CUSTOMER_ORDER (ID, CUSTOMER_ID, STATUS, ORDER_DATE, CURRENCY_ID, CONTACT_EMAIL) VALUES ('CO-2502', 'C2502', 'R', '2026-11-21', 'SEK', 'po@proseware.example')")
        ' Only the first customer has a value in the 'RDL Subfolder' user-defined field.
        Sql("INSERT INTO USER_DEF_FIELDS (ID, PROGRAM_ID, LABEL) VALUES ('UDF-RDL25', 'VMCUSMNT', 'RDL Subfolder')")
        Sql("INSERT INTO USER_DEF_FIELDS (ID, PROGRAM_ID, DOCUMENT_ID, STRING_VAL) VALUES ('UDF-RDL25', 'VMCUSMNT', 'C2501', 'Wingtip')")
        With AppSettings.CoAckSettings
            .ReportName = "TORSATRA-CustOrderTemplate-SQL2016.rdl"
            .PdfFileFolderPath = Path.Combine(TorsatraSharedData.MainAppFolder, "CO")
            .EmailAccount = "orders@example.com"
            .AttachPdfFile = True
            .KeepEmailsOpen = True
        End With

        Using oOutlook = StartOutlook(), oForm As New F_03_CO_Ack
            Dim bEmail = oForm.CHK_GENERATE_EMAIL_WITH_ATTACHMENT.Checked ' a user setting, put back below
            Dim dStart = Date.Now
            Dim oMessages = MessagesShownBy(Sub()
                                                oForm.Show()
                                                oForm.CHK_GENERATE_EMAIL_WITH_ATTACHMENT.Checked = True
                                                oForm.TB_DOC_ID.Text = "CO-250"
                                                oForm.Step_1_RefreshDocumentList()
                                                Assert.Equal({"Wingtip", ""}, oForm.Ds.CUSTOMER_ORDERS.Select(Function(r) r("RdlSubfolder").ToString()))
                                                For Each oRow In oForm.Ds.CUSTOMER_ORDERS
                                                    oRow.Flag = True
                                                Next
                                                CallPrivate(oForm, "Step_3_ProcessAllFlaggedDocuments")
                                            End Sub, DialogResult.Yes)
            oOutlook.Kill()
            oForm.CHK_GENERATE_EMAIL_WITH_ATTACHMENT.Checked = bEmail

            Assert.Contains("processed correctly", Assert.Single(oMessages))
            Dim oMails = Directory.GetFiles(Path.GetTempPath(), "mail-*.eml").Where(Function(f) File.GetLastWriteTime(f) >= dStart).Select(Function(f) File.ReadAllText(f)).ToList()
            For Each sCustomer In {"C2501|2026-11-20|CO-2501|po@wingtip.example", "C2502|2026-11-21|CO-2502|po@proseware.example"}
                Dim s = sCustomer.Split("|"c)
                Dim sPdf = Path.Combine(AppSettings.CoAckSettings.PdfFileFolderPath, s(0), s(1), s(2) & ".pdf")
                Assert.Equal("%PDF", Text.Encoding.ASCII.GetString(File.ReadAllBytes(sPdf), 0, 4))
                Dim sMail = Assert.Single(oMails.Where(Function(m) m.Contains("To: " & s(3))))
                Assert.Contains("filename=""" & s(2) & ".pdf""", sMail)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub VendorSummary_WithTheRangeBoxUncheckedGetsItsPdfUpToTheEndDate()
        Sql("INSERT INTO VENDOR (ID, NAME, CONTACT_EMAIL) VALUES ('V2501', 'Lucerne', 'sales@lucerne.example')")
        ' One order before the end date and one after it.
        Sql("INSERT INTO PURCHASE_ORDER (ID, VENDOR_ID, STATUS, ORDER_DATE) VALUES ('PO-2501', 'V2501', 'R', '2026-10-01')")
        Sql("INSERT INTO PURCHASE_ORDER (ID, VENDOR_ID, STATUS, ORDER_DATE) VALUES ('PO-2502', 'V2501', 'R', '2026-12-15')")
        With AppSettings.VendorSummarySettings
            .ReportName = "TORSATRA-VendorSummaryTemplate-SQL2016.rdl"
            .PdfFileFolderPath = Path.Combine(TorsatraSharedData.MainAppFolder, "Vendor Summaries")
            .EmailAccount = "buyers@example.com"
            .AttachPdfFile = True
            .KeepEmailsOpen = True
        End With
        ' The vendor summary is a module of its own in the licence.
        MODULE_11_ACTIVE = True
        Try
            Using oOutlook = StartOutlook(), oForm As New F_04_PO_Ack
                Dim bEmail = oForm.CHK_GENERATE_EMAIL_WITH_ATTACHMENT.Checked ' a user setting, put back below
                Dim dStart = Date.Now
                Dim oMessages = MessagesShownBy(Sub()
                                                    oForm.Show()
                                                    oForm.CHK_SUMMARY_BY_VENDOR.Checked = True
                                                    oForm.CHK_ALL_VENDORS.Checked = True
                                                    oForm.CHK_RELEASED.Checked = True
                                                    oForm.CHK_ENABLE_DATE_RANGE.CheckState = CheckState.Unchecked
                                                    oForm.oDATE_FILTER_END.Value = #11/30/2026#
                                                    oForm.CHK_GENERATE_EMAIL_WITH_ATTACHMENT.Checked = True
                                                    oForm.Step_1_RefreshDocumentList()
                                                    oForm.Ds.VENDOR_SUMMARY.Single(Function(r) r.VENDOR_ID = "V2501").Flag = True
                                                    CallPrivate(oForm, "Step_3_ProcessAllFlaggedDocuments")
                                                End Sub)
                oOutlook.Kill()
                oForm.CHK_GENERATE_EMAIL_WITH_ATTACHMENT.Checked = bEmail

                Assert.Empty(oMessages)
                Dim sDocId = "Summary V2501 " & Today.ToString("yyyy-MM-dd")
                Dim sPdf = Path.Combine(AppSettings.VendorSummarySettings.PdfFileFolderPath, "V2501", Today.ToString("yyyy-MM-dd"), sDocId & ".pdf")
                Assert.Equal("%PDF", Text.Encoding.ASCII.GetString(File.ReadAllBytes(sPdf), 0, 4))
                Dim oLines = CType(CType(CallPrivate(oForm, "get_ReportViewer1"), Microsoft.Reporting.WinForms.ReportViewer).LocalReport.DataSources(0).Value, DataTable)
                Assert.Equal({"PO-2501"}, oLines.Rows.Cast(Of DataRow).Select(Function(r) r("PO_ID")))
                Dim sMail = File.ReadAllText(Directory.GetFiles(Path.GetTempPath(), "mail-*.eml").Where(Function(f) File.GetLastWriteTime(f) >= dStart).Single())
                Assert.Contains("To: sales@lucerne.example", sMail)
                Assert.Contains("filename=""" & sDocId & ".pdf""", sMail)
            End Using
        Finally
            MODULE_11_ACTIVE = False
        End Try
    End Sub

    <Fact>
    Public Sub Automation_ARequestFileDroppedInTheWatchedFolderWritesTheTravellerPdf()
        Sql("INSERT INTO WORK_ORDER (TYPE, BASE_ID, LOT_ID, SPLIT_ID, SUB_ID, PART_ID, STATUS, DESIRED_QTY, RECEIVED_QTY) VALUES ('W', 'W2501', '1', '0', '0', 'Hinge', 'R', 3, 0)")
        AppSettings.TravellerSettinqs.ReportName = "TORSATRA-TravellerTemplate-SQL2016.rdl"
        AppSettings.TravellerSettinqs.PdfFileFolderPath = Path.Combine(TorsatraSharedData.MainAppFolder, "Travellers")
        With AppSettings.MainAppSettings
            .EnableVisualIntegration = True
            .VisualIntegrationFolder = TorsatraSharedData.MainAppFolder
            .FileSystemWatcherProcessingDelayInMs = 500
        End With
        Try
            Using oMain As New MainWindowWithoutLoad
                Dim sPdf = Path.Combine(AppSettings.TravellerSettinqs.PdfFileFolderPath, "Work Orders", "W2501-1-0-0.pdf")
                Dim oMessages = MessagesShownBy(Sub()
                                                    oMain.Show()
                                                    File.WriteAllText(Path.Combine(TorsatraSharedData.MainAppFolder, "TorsatraAppsAutomation", "TorsatraAppAutomation.torsatra"), "Module=Traveller ~ Actions=View ~ VisualData=W,keys,secret,W,W2501,1,0,0")
                                                    Dim oWatch = Diagnostics.Stopwatch.StartNew()
                                                    While Not File.Exists(sPdf) AndAlso oWatch.Elapsed.TotalSeconds < 20
                                                        Application.DoEvents()
                                                        Threading.Thread.Sleep(50)
                                                    End While
                                                End Sub)

                Assert.Empty(oMessages)
                Assert.Equal("%PDF", Text.Encoding.ASCII.GetString(File.ReadAllBytes(sPdf), 0, 4))
            End Using
        Finally
            AppSettings.MainAppSettings.EnableVisualIntegration = False
        End Try
    End Sub

    ''' <summary>
    ''' The main window (its constructor starts the automation watcher), shown without its Load,
    ''' which starts the program's update check over the network.
    ''' </summary>
    Private Class MainWindowWithoutLoad
        Inherits FPrincipal

        Protected Overrides Sub OnLoad(e As EventArgs)
        End Sub
    End Class

End Class
